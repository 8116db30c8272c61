/*
 * Maps the CategoriesParents table, not Categories, as a top-level category with an identity key,
 * a name, a Hide flag and its child categories. The Categories list is a FreeSql one-to-many
 * navigation to CategoriesLite rows whose CategoryParentID equals this key, matching the reverse
 * navigation that CategoriesLite declares. OptIn serialization limits JSON to members marked
 * JsonProperty, and all four properties here carry that mark.
 */
using Newtonsoft.Json;
using System.Collections.Generic;
using System.ComponentModel;

namespace DORVOLIO.Models.Dto
{
    [JsonObject(MemberSerialization.OptIn),
     FreeSql.DataAnnotations.Table(Name = "CategoriesParents", DisableSyncStructure = true)]
    public class CategoriesTopNameOnly : DataTableBase
    {
        private int _CategoryParentID;

        [JsonProperty, FreeSql.DataAnnotations.Column(IsIdentity = true)]
        public int CategoryParentID
        {
            get { return _CategoryParentID; }
            set
            {
                if (_CategoryParentID != value)
                {
                    _CategoryParentID = value;
                    OnPropertyChanged(nameof(CategoryParentID));
                }
            }
        }

        private string _CategoryParentName;

        [DisplayName("顶级分类"), JsonProperty, FreeSql.DataAnnotations.Column(StringLength = 50)]
        public string CategoryParentName
        {
            get { return _CategoryParentName; }
            set
            {
                if (!string.Equals(_CategoryParentName, value))
                {
                    _CategoryParentName = value;
                    OnPropertyChanged(nameof(CategoryParentName));
                }
            }
        }

        private List<CategoriesLite> _Categories;

        /// <summary>
        /// The comparison uses object.Equals, so only a different list instance triggers
        /// OnPropertyChanged. Adding to or removing from the current list does not.
        /// </summary>
        [JsonProperty, FreeSql.DataAnnotations.Navigate(nameof(CategoryParentID))]
        public virtual List<CategoriesLite> Categories
        {
            get { return _Categories; }
            set
            {
                if (!object.Equals(_Categories, value))
                {
                    _Categories = value;
                    OnPropertyChanged(nameof(Categories));
                }
            }
        }

        private bool _Hide = false;

        /// <summary>
        /// Hide has no Column attribute, so FreeSql maps it by name, and it defaults to false for
        /// new instances.
        /// </summary>
        [DisplayName("隐藏"), JsonProperty]
        public bool Hide
        {
            get { return _Hide; }
            set
            {
                if (_Hide != value)
                {
                    _Hide = value;
                    OnPropertyChanged(nameof(Hide));
                }
            }
        }
    }
}
