/*
 * Maps the top-level product category table for FreeSql and controls its JSON shape with Json.NET.
 * OptIn serialization means only members marked JsonProperty reach JSON. The second-level
 * categories are linked through CategoryParentID. PIC, Synced and PhotoUrl are not stored as
 * columns, but they are still serialized. PIC and PhotoUrl raise change notifications through
 * members of DataTableBase.
 */
using DORVOLIO.Models.Dto;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.ComponentModel;

namespace DORVOLIO.Models.Entity
{
    /// <summary>
    /// 商品一级分类表
    /// </summary>
    [JsonObject(MemberSerialization.OptIn)]//指定需要被特别序列化的成员
    //JsonObject和JsonProperty是Newtonsoft.Json中用于序列化和反序列化JSON数据的属性。
    //JsonObject属性用于指定一个类可以被序列化为一个JSON对象。
    //通过指定MemberSerialization枚举的值来控制对象的序列化方式。
    //MemberSerialization.OptIn表示只序列化使用JsonProperty属性标记的成员，也就是只有明确指定了要序列化的成员才会被序列化。
    //这样可以更好地控制类的序列化内容，避免将不必要的成员序列化。
    //JsonProperty属性用于指定一个属性的JSON名称。在类中使用JsonProperty属性可以覆盖默认的属性名，并指定序列化时使用的名称。
    //例如，可以使用JsonProperty属性将类的属性名与JSON数据中的属性名进行映射。
    //例如，通过给属性加上JsonProperty属性，可以指定属性在JSON数据中的名称。
    //这在类中的属性名与JSON数据中的属性名不一致时非常有用，或者需要指定属性的JSON名称时也可以使用JsonProperty属性。
    [Table(Name = "CategoriesParents")]
    public class CategoriesParents : DataTableBase
    {
        /// <summary>
        /// FreeSql generates this identity key on insert, and CategoriesLite rows point at it.
        /// </summary>
        [JsonProperty]
        [Column(IsIdentity = true)]
        public int CategoryParentID { get; set; }

        [JsonProperty]
        [Column(StringLength = 50)]
        [DisplayName("顶级分类")]
        public string CategoryParentName { get; set; }

        [JsonProperty]
        [DisplayName("排序")]
        public string Sort { get; set; }

        [JsonProperty]
        [DisplayName("隐藏")]
        public bool Hide { get; set; } = false;

        [JsonProperty]
        [DisplayName("主CSS")]
        public string ItemClass { get; set; }

        /// <summary>
        /// Backing field for PIC. It lives only in memory because PIC is an ignored column.
        /// </summary>
        private string pic;
        [JsonProperty]
        [Column(IsIgnore = true)]
        public string PIC
        {
            get
            {
                return this.pic;
            }
            set
            {
                // An ordinal comparison skips the notification when the same text is set again,
                // including null set over null.
                if (string.Equals(this.pic, value, StringComparison.Ordinal))
                {
                    return;
                }
                // The property name is passed to DataTableBase.SetProperty so the change is
                // reported under PIC.
                this.SetProperty(ref this.pic, value, nameof(this.PIC), null);
            }
        }

        /// <summary>
        /// This flag travels in JSON but is never written to the table.
        /// </summary>
        [JsonProperty]
        [Column(IsIgnore = true)]
        public bool Synced { get; set; }

        /// <summary>
        /// FreeSql fills this list by matching CategoriesLite.CategoryParentID to this row's key.
        /// It stays null until loaded.
        /// </summary>
        [JsonProperty]
        /// <summary>所有二级分类列表（一对多关系，通过CategoryParentID关联）</summary>
        [Navigate("CategoryParentID")]//一对多关系，其中CategoriesLite表的CategoryParentID为外键，依赖CategoriesParents的CategoryParentID主键。
        public virtual List<CategoriesLite> Categories { get; set; }

        /// <summary>顶级分类图片URL（基于ID自动生成）</summary>
        [JsonProperty]
        [Column(IsIgnore = true)]
        [DisplayName("顶级图片")]
        public string PhotoUrl
        {
            // The path is computed from the key on every read. For example, CategoryParentID 7
            // gives "CategoryParent/7.jpg".
            get => $"CategoryParent/{CategoryParentID}.jpg";
            set
            {
                // The incoming value is never stored, so the getter keeps returning the derived
                // path. A different value only raises PhotoUrl's change notification.
                if (string.Equals(PhotoUrl, value, StringComparison.Ordinal))
                {
                    return;
                }
                OnPropertyChanged(nameof(PhotoUrl));
            }
        }
    }
}
