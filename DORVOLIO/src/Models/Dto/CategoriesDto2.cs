/*
 * Maps a reduced view of the Categories table for FreeSql and Json.NET: an identity key, a
 * category name and a top-level name, plus an ibnumber value that is not mapped to any column and
 * lives only in memory and JSON. Each setter compares the old and new values and calls
 * OnPropertyChanged only on a real change, so assigning the same value again raises nothing.
 */
using Newtonsoft.Json;
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;

namespace DORVOLIO.Models.Dto
{
    /// <summary>
    /// DisableSyncStructure stops FreeSql from creating or altering the Categories table from this
    /// class, so the properties must match the table as it already exists.
    /// </summary>
    [FreeSql.DataAnnotations.Table(Name = "Categories", DisableSyncStructure = true)]
    public class CategoriesDto2 : DataTableBase
    {
        [JsonProperty, FreeSql.DataAnnotations.Column(IsIgnore = true)]
        public string ibnumber
        {
            get { return _ibnumber; }
            set
            {
                // Static string.Equals is ordinal and accepts nulls: null to null counts as no
                // change, but null to an empty string counts as a change and raises a
                // notification.
                if (!string.Equals(_ibnumber, value))
                {
                    _ibnumber = value;
                    OnPropertyChanged(nameof(ibnumber));
                }
            }
        }

        private string _ibnumber = default;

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

        /// <summary>
        /// During validation the {0} in the message is filled with the DisplayName, so an empty
        /// name is reported under 类别.
        /// </summary>
        [DisplayName("类别"), Required(ErrorMessage = "{0}不能为空"), JsonProperty, FreeSql.DataAnnotations.Column(StringLength = 200)]
        public string CategoryName
        {
            get { return _CategoryName; }
            set
            {
                if (!string.Equals(_CategoryName, value))
                {
                    _CategoryName = value;
                    OnPropertyChanged(nameof(CategoryName));
                }
            }
        }

        private string _CategoryName = string.Empty;

        [DisplayName("顶级分类"), JsonProperty, FreeSql.DataAnnotations.Column(StringLength = 200)]
        public string CategoryName2
        {
            get { return _CategoryName2; }
            set
            {
                if (!string.Equals(_CategoryName2, value))
                {
                    _CategoryName2 = value;
                    OnPropertyChanged(nameof(CategoryName2));
                }
            }
        }

        private string _CategoryName2 = string.Empty;
    }
}
