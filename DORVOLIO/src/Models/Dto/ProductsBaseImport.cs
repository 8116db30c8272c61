/*
 * Defines further views of the Products table that extend ProductsBase with extra columns.
 * ProductsBaseImport adds pack sizes, supplier, category and an edit-date string. ProductsBaseRes1
 * adds a category id that starts at 1. ProductsBaseRes builds on it with a category name resolved
 * through a navigation, and ProductsBaseRes2 adds the edit-date string on top of that. Each class
 * repeats the Products table mapping with DisableSyncStructure, so none of them changes the table
 * schema.
 */
using DORVOLIO.Enums;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using System;
using System.ComponentModel;
using System.Diagnostics;

namespace DORVOLIO.Models.Dto
{
    [Table(Name = "Products", DisableSyncStructure = true)]
    public class ProductsBaseImport : ProductsBase
    {

        /// <summary>
        /// 每包容量
        /// </summary>
        [JsonProperty]
        [Column(Position = 4)]
        [DisplayName("小包")]
        public int QuantityPerUnit
        {
            // A stored 0 reads as 1, so a zero pack size never reaches callers: field 0 gives 1,
            // field 12 gives 12. Negative values pass through unchanged.
            get => quantityPerUnit == 0 ? 1 : quantityPerUnit;
            set
            {
                // The check uses the raw field, so setting 1 while the field holds 0 still goes
                // through SetProperty.
                if (quantityPerUnit == value) return;
                SetProperty(ref quantityPerUnit, value);
            }
        }

        /// <summary>
        /// 每【拆除包】容量 对应进货计量<UnitImport>的每单位的最小数量
        /// </summary>
        [JsonProperty]
        [Column(Position = 5)]
        [DisplayName("大包")]
        public int QuantityPerUnit2nd
        {
            // Same zero-to-one substitution as QuantityPerUnit, applied to the second pack level.
            get => (quantityPerUnit2nd == 0)? 1 : quantityPerUnit2nd;
            set
            {
                if (quantityPerUnit2nd == value) return;
                SetProperty(ref quantityPerUnit2nd, value);
            }
        }


        /// <summary>
        /// 视图扩展
        /// </summary>
        [JsonProperty]
        [DisplayName("APP多规格")]
        public string OptionS1
        {
            get => _OptionS1;
            set
            {
                if (string.Equals(_OptionS1, value, StringComparison.Ordinal)) return;
                _OptionS1 = value;
                OnPropertyChanged(nameof(OptionS1));
            }
        }


        /// <summary>
        /// SupplierID and CategoryID carry no Column attribute and start at 0 rather than null.
        /// </summary>
        [JsonProperty]

        public int? SupplierID
        {
            get => _SupplierID;
            set
            {
                if (_SupplierID == value) return;
                _SupplierID = value;
                OnPropertyChanged(nameof(SupplierID));

            }
        }

        [JsonProperty]

        public int? CategoryID
        {
            get => _CategoryID;
            set
            {
                if (_CategoryID == value) return;
                _CategoryID = value;
                OnPropertyChanged(nameof(CategoryID));

            }
        }


        /// <summary>
        /// 编辑日期，过账日期
        /// </summary>
        [JsonProperty]
        [Column(Position = 22)]
        [DisplayName("编辑日期")]
        public string ProductName3
        {
            // Holds an edit or posting date as text; the default is the local date formatted
            // yyyy-MM-dd, fixed when the object is constructed.
            get => _ProductName3;
            set
            {
                if (string.Equals(_ProductName3, value, StringComparison.Ordinal)) return;
                _ProductName3 = value;
                OnPropertyChanged(nameof(ProductName3));
            }
        }



        #region 实体变量

        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private string _OptionS1;
        private int quantityPerUnit = 1;
        private int quantityPerUnit2nd = 1;

        /// <summary>
        /// These start at 0, whereas ProductsBaseRes1 starts its CategoryID at 1.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private int? _SupplierID = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private int? _CategoryID = 0;
        /// <summary>
        /// 编辑日期，过账日期
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private string _ProductName3 = DateTime.Now.ToString("yyyy-MM-dd");

        #endregion
    }

    /// <summary>
    /// Takes CategoryID from ProductsBaseRes1 and resolves a display name for it through the
    /// Categories navigation.
    /// </summary>
    [Table(Name = "Products", DisableSyncStructure = true)]
    public class ProductsBaseRes : ProductsBaseRes1
    {


        /// <summary>
        /// 视图扩展
        /// </summary>
        [JsonProperty]
        [DisplayName("类别")]
        [Column(IsIgnore = true)]
        public string CategoryName
        {
            // Fallback chain: an explicitly set categoryName wins, else the loaded Categories
            // record's name, else "". With nothing set and no navigation loaded this returns "",
            // and assigning null goes back to the navigation value.
            get => categoryName??Categories?.CategoryName??"";
            set
            {
                if (string.Equals(categoryName, value, StringComparison.Ordinal)) return;
                categoryName = value;
                OnPropertyChanged(nameof(CategoryName));
            }
        }


        #region 仅显示关联字段

        /// <summary>
        /// FreeSql loads this by matching CategoryID.
        /// </summary>
        [Navigate(nameof(CategoryID))]
        public virtual CategoriesNameOnly Categories
        {
            get => _Categories;
            set
            {
                if (Equals(_Categories, value)) return;
                _Categories = value;
                // The CategoryName getter reads Categories, so it is announced as well; otherwise
                // views would keep showing the old name.
                OnPropertyChanged(nameof(CategoryName));
                OnPropertyChanged(nameof(Categories));
            }
        }

        #endregion

        #region 实体变量

        private string categoryName;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private CategoriesNameOnly _Categories;

        #endregion
    } 
    
    [Table(Name = "Products", DisableSyncStructure = true)]
    public class ProductsBaseRes1 : ProductsBase
    {

        /// <summary>
        /// 类别
        /// </summary>
        [JsonProperty]
        [DisplayName("类别")]
        public int? CategoryID
        {
            get => _CategoryID;
            set
            {
                if (_CategoryID == value) return;
                _CategoryID = value;
                OnPropertyChanged(nameof(CategoryID));
            }
        }

        #region 实体变量  
        /// <summary>
        /// Starts at 1, unlike ProductsBaseImport, where CategoryID starts at 0.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private int? _CategoryID = 1; 

        #endregion  
    }

    [Table(Name = "Products", DisableSyncStructure = true)]
    public class ProductsBaseRes2 : ProductsBaseRes
    {
      
        /// <summary>
        /// 编辑日期，过账日期
        /// </summary>
        [JsonProperty]
        [Column(Position = 22)]
        [DisplayName("编辑日期")]
        public string ProductName3
        {
            // Same date-text property as in ProductsBaseImport, also at column position 22.
            get => _ProductName3;
            set
            {
                if (string.Equals(_ProductName3, value, StringComparison.Ordinal)) return;
                _ProductName3 = value;
                OnPropertyChanged(nameof(ProductName3));
            }
        }

        #region 实体变量
        /// <summary>
        /// 编辑日期，过账日期
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private string _ProductName3 = DateTime.Now.ToString("yyyy-MM-dd");

        #endregion
    }




}
