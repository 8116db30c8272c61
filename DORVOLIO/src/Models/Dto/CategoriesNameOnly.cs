/*
 * Maps a name-only view of the Categories table: the identity key, the category name and the
 * top-level name. With MemberSerialization.OptIn, Json.NET writes only the members marked
 * JsonProperty, and all three properties here carry that mark.
 */
using Newtonsoft.Json;
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;

namespace DORVOLIO.Models.Dto
{
    [JsonObject(MemberSerialization.OptIn),
     FreeSql.DataAnnotations.Table(Name = "Categories", DisableSyncStructure = true)]
    public class CategoriesNameOnly : DataTableBase
    {
        /// <summary>
        /// This field starts as null, unlike CategoriesDto2 and CategoriesDto3, where the name
        /// field starts as string.Empty.
        /// </summary>
        private string _CategoryName;

        /// <summary>
        /// StringLength is 50 here, while the other Categories views declare 200 for the same
        /// column; DisableSyncStructure keeps FreeSql from resizing the table from either class.
        /// </summary>
        [DisplayName("类别"), Required(ErrorMessage = "{0}不能为空"), JsonProperty, FreeSql.DataAnnotations.Column(StringLength = 50)]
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

        private string _CategoryName2;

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

        private int _CategoryID;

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
    }
}
