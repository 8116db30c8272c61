/*
 * Extends CategoriesLite with two ES name columns on the same Categories table and inherits the
 * rest of its mapping. Both setters skip OnPropertyChanged when the new string equals the stored
 * one under ordinal comparison, where two nulls also count as equal.
 */
using Newtonsoft.Json;
using System.ComponentModel;

namespace DORVOLIO.Models.Dto
{
    [FreeSql.DataAnnotations.Table(Name = "Categories", DisableSyncStructure = true)]
    public class CategoriesES : CategoriesLite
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

        /// <summary>
        /// This field starts as null, so a freshly constructed instance reads null here rather than
        /// an empty string.
        /// </summary>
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
    }
}
