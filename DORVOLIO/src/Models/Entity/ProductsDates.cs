/*
 * Stores one dated entry per product, with a type and a free-text last operation, and ties it to a
 * group through GroupID. Only members marked JsonProperty are serialized. That keeps GroupID and
 * both navigation properties out of JSON while the derived ProductName goes in. ProductName is
 * read from whichever of the two product navigations is loaded. The navigation setters announce a
 * ProductName change so that bindings re-read it.
 */
using System;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using System.ComponentModel;
using DORVOLIO.Models.Dto;
using DORVOLIO.Enums;
using System.ComponentModel.DataAnnotations;

namespace DORVOLIO.Models.Entity
{

    /// <summary>
    /// Opt-in: Newtonsoft serializes only members carrying JsonProperty.
    /// </summary>
    [JsonObject(MemberSerialization.OptIn)]
    public class ProductsDates : DataTableBase
    {
        int id;
        /// <summary>
        /// ID
        /// </summary>
        [JsonProperty]
        [Column(IsIdentity = true)]
        public int ID { get => id; set { if (id == value) return; id = value; OnPropertyChanged(nameof(ID)); } }
        /// <summary>
        /// Not serialized; ProductsDatesGroup.Details matches it against the owning group's ID.
        /// </summary>
        int groupID;
        /// <summary>
        /// 商品日期组ID
        /// </summary>
        public int GroupID { get => groupID; set { if (groupID == value) return; groupID = value; OnPropertyChanged(nameof(GroupID)); } }

        /// <summary>
        /// Nullable foreign key shared by both navigation properties below.
        /// </summary>
        int? productID;
        /// <summary>
        /// 商品ID
        /// </summary>
        [JsonProperty]
        public int? ProductID { get => productID; set { if (productID == value) return; productID = value; OnPropertyChanged(nameof(ProductID)); } }


        /// <summary>
        /// 商品名称
        /// </summary>
        [JsonProperty]
        [Column(IsIgnore = true)]
        [DisplayName("名称")]
        public string ProductName { get => ProductsNamePrices?.ProductName ?? ProductsLites?.ProductName ?? ""; set { if (ProductName == value) return; OnPropertyChanged(nameof(ProductName)); } }


        DateTime? date;
        /// <summary>
        /// 日期
        /// </summary>
        [JsonProperty]
        [DisplayName("日期")]
        public DateTime? Date { get => date; set { if (date == value) return; date = value; OnPropertyChanged(nameof(Date)); } }
        /// <summary>
        /// New entries start as 商品日期类型.过期日 rather than null, though null can still be assigned
        /// because the type is nullable.
        /// </summary>
        商品日期类型? type = 商品日期类型.过期日;
        /// <summary>
        /// 类型
        /// </summary>
        [JsonProperty]
        [DisplayName("类型")]
        public 商品日期类型? Type { get => type; set { if (type == value) return; type = value; OnPropertyChanged(nameof(Type)); } }
        /// <summary>
        /// Free text, stored and serialized as given, with no format checked here.
        /// </summary>
        string lastOperation;
        /// <summary>
        /// 最后操作
        /// </summary>
        [JsonProperty]
        [DisplayName("操作")]
        public string LastOperation { get => lastOperation; set { if (lastOperation == value) return; lastOperation = value; OnPropertyChanged(nameof(LastOperation)); } }

        ProductsNameOnly productsLites;
        /// <summary>
        /// 商品集合
        /// </summary>
        [Navigate("ProductID")]
        public virtual ProductsNameOnly ProductsLites {
            get => productsLites;
            set {
                if (Equals(productsLites, value))
                    return;
                productsLites = value;
                // Raised before this navigation's own notification because ProductName derives
                // from it. For example, when ProductsNamePrices is null, loading a product named X
                // here changes ProductName from "" to X.
                OnPropertyChanged(nameof(ProductName));
                OnPropertyChanged(nameof(ProductsLites));
            }
        }

        ProductsNamePrice productsNamePrices;
        /// <summary>
        /// 商品集合
        /// </summary>
        [Navigate("ProductID")]
        public virtual ProductsNamePrice ProductsNamePrices {
            get => productsNamePrices;
            set {
                if (Equals(productsNamePrices, value))
                    return;
                productsNamePrices = value;
                // ProductName prefers this navigation over ProductsLites, so setting it can change
                // the displayed name even when ProductsLites is already loaded.
                OnPropertyChanged(nameof(ProductName));
                OnPropertyChanged(nameof(ProductsNamePrices));
            }
        }
    }

}
