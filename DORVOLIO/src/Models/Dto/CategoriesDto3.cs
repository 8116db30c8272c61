/*
 * Maps Categories rows with names, a parent ID and their ES variants, and derives two image paths
 * that are never stored: PhotoUrl from CategoryName and TopPhotoUrl from CategoryParentID. The
 * paths have no backing fields, so the setters of the source properties also raise notifications
 * for the derived path. A bound view therefore refreshes the image when the name or the parent
 * changes. Setters otherwise fire only when the value actually differs.
 */
using Newtonsoft.Json;
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;

namespace DORVOLIO.Models.Dto
{
    [FreeSql.DataAnnotations.Table(Name = "Categories", DisableSyncStructure = true)]
    public class CategoriesDto3 : DataTableBase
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

        [DisplayName("类别"), Required(ErrorMessage = "{0}不能为空"), JsonProperty, FreeSql.DataAnnotations.Column(StringLength = 200)]
        public string CategoryName
        {
            get { return _CategoryName; }
            set
            {
                if (!string.Equals(_CategoryName, value))
                {
                    _CategoryName = value;
                    // PhotoUrl is announced before CategoryName, but both already read the new
                    // name because _CategoryName was assigned on the line above.
                    OnPropertyChanged(nameof(PhotoUrl));
                    OnPropertyChanged(nameof(CategoryName));
                }
            }
        }

        private string _CategoryName = string.Empty;

        [DisplayName("图片"), JsonProperty, FreeSql.DataAnnotations.Column(IsIgnore = true)]
        public string PhotoUrl
        {
            // Slashes become dashes so the name stays a single path segment: 'Wine/Beer' gives
            // Category/Wine-Beer.jpg. A null name concatenates as empty, which gives
            // Category/.jpg.
            get { return @"Category/" + CategoryName?.Replace("/", "-") + ".jpg"; }
            // The setter stores nothing. A value that differs from the computed path only raises
            // the notification, and the getter still returns the path built from CategoryName.
            set
            {
                if (!string.Equals(PhotoUrl, value))
                {
                    OnPropertyChanged(nameof(PhotoUrl));
                }
            }
        }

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

        [DisplayName("顶级图片"), JsonProperty, FreeSql.DataAnnotations.Column(IsIgnore = true)]
        public string TopPhotoUrl
        {
            // A parent ID of 5 yields CategoryParent/5.jpg, and the default 0 yields
            // CategoryParent/0.jpg.
            get { return string.Format("CategoryParent/{0}.jpg", CategoryParentID); }
            set
            {
                if (!string.Equals(TopPhotoUrl, value))
                {
                    OnPropertyChanged(nameof(TopPhotoUrl));
                }
            }
        }

        /// <summary>
        /// This property has no Column attribute, so FreeSql maps it to a column of the same name
        /// with default settings.
        /// </summary>
        [DisplayName("顶级分类ID"), JsonProperty]
        public int CategoryParentID
        {
            get { return _CategoryParentID; }
            set
            {
                if (_CategoryParentID != value)
                {
                    _CategoryParentID = value;
                    // TopPhotoUrl is computed from this ID, so it is announced together with the
                    // ID.
                    OnPropertyChanged(nameof(TopPhotoUrl));
                    OnPropertyChanged(nameof(CategoryParentID));
                }
            }
        }

        private int _CategoryParentID;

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
        /// Unlike the name fields above, the ES fields start as null rather than string.Empty.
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
