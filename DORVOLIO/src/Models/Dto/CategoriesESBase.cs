/*
 * Adds two ES name columns and a product list to CategoriesBase for the Categories table. The
 * product list is not a column: it is a FreeSql one-to-many navigation, and it is marked with
 * JsonProperty so it is serialized along with the category.
 */
using Newtonsoft.Json;
using System.Collections.Generic;
using System.ComponentModel;

namespace DORVOLIO.Models.Dto
{
    [FreeSql.DataAnnotations.Table(Name = "Categories", DisableSyncStructure = true)]
    public class CategoriesESBase : CategoriesBase
    {
        [DisplayName("类别ES"), JsonProperty, FreeSql.DataAnnotations.Column(StringLength = 200)]
        public string CategoryNameES
        {
            get { return _CategoryNameES; }
            set
            {
                if (!string.Equals(_CategoryNameES, value))
                {
                    _CategoryNameES = value;
                    OnPropertyChanged(nameof(CategoryNameES));
                }
            }
        }

        private string _CategoryNameES;

        [DisplayName("顶级分类ES"), JsonProperty, FreeSql.DataAnnotations.Column(StringLength = 200)]
        public string CategoryName2ES
        {
            get { return _CategoryName2ES; }
            set
            {
                if (!string.Equals(_CategoryName2ES, value))
                {
                    _CategoryName2ES = value;
                    OnPropertyChanged(nameof(CategoryName2ES));
                }
            }
        }

        private string _CategoryName2ES;

        /// <summary>
        /// Navigate(nameof(CategoryID)) ties the list to ProductsBaseRes rows whose CategoryID
        /// matches this category's key.
        /// </summary>
        [JsonProperty, FreeSql.DataAnnotations.Navigate(nameof(CategoryID))]
        public virtual List<ProductsBaseRes> ProductsBaseRes
        {
            get { return _ProductsBaseRes; }
            set
            {
                // object.Equals on a List<T> compares references. Assigning the same list instance
                // again, or adding and removing items, raises no notification.
                if (!object.Equals(_ProductsBaseRes, value))
                {
                    _ProductsBaseRes = value;
                    OnPropertyChanged(nameof(ProductsBaseRes));
                }
            }
        }

        private List<ProductsBaseRes> _ProductsBaseRes;
    }
}
