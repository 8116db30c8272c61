/*
 * Maps the Categories table with only an ID, a name, a parent ID and a computed PhotoUrl that
 * FreeSql ignores. PhotoUrl is rebuilt on every read from CategoryName, so the name setter also
 * announces PhotoUrl. CategoryParentID has no derived property here and announces only itself.
 */
using Newtonsoft.Json;
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;

namespace DORVOLIO.Models.Dto
{
    [FreeSql.DataAnnotations.Table(Name = "Categories", DisableSyncStructure = true)]
    public class CategoriesDto4 : DataTableBase
    {
        [DisplayName("ID"), JsonProperty, FreeSql.DataAnnotations.Column(IsIdentity = true)]
        public int CategoryID
        {
            get { return _CategoryID; }
            set
            {
                if (_CategoryID != value)
                {
                    _CategoryID = value;
                    OnPropertyChanged(nameof(CategoryID));
                }
            }
        }

        private int _CategoryID;

        [DisplayName("图片"), JsonProperty, FreeSql.DataAnnotations.Column(IsIgnore = true)]
        public string PhotoUrl
        {
            // For example, CategoryName 'A/B' produces Category/A-B.jpg. The ?. operator turns a
            // null name into an empty segment.
            get { return @"Category/" + CategoryName?.Replace("/", "-") + ".jpg"; }
            set
            {
                // This only raises a notification. The assigned value is dropped because PhotoUrl
                // has no field.
                if (!string.Equals(PhotoUrl, value))
                {
                    OnPropertyChanged(nameof(PhotoUrl));
                }
            }
        }

        [DisplayName("类别"), Required(ErrorMessage = "{0}不能为空"), JsonProperty, FreeSql.DataAnnotations.Column(StringLength = 200)]
        public string CategoryName
        {
            get { return _CategoryName; }
            set
            {
                if (!string.Equals(_CategoryName, value))
                {
                    _CategoryName = value;
                    // PhotoUrl is raised before the name itself, so listeners of PhotoUrl see the
                    // fresh path computed from the already stored name.
                    OnPropertyChanged(nameof(PhotoUrl));
                    OnPropertyChanged(nameof(CategoryName));
                }
            }
        }

        private string _CategoryName = string.Empty;

        [DisplayName("顶级分类ID"), JsonProperty]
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

        private int _CategoryParentID;
    }
}
