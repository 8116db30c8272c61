/*
 * Product records are held here as property bags that report changes: a broad DTO with its related
 * lists, a name, image and price projection, and two classes mapped through FreeSql onto the
 * Products table. Every setter follows one pattern. It compares the incoming value with the
 * backing field, returns early when they are equal, and otherwise stores the value and calls
 * OnPropertyChanged, so notifications fire only on real changes. Related rows attach through
 * FreeSql Navigate attributes keyed on ProductID or CategoryID, and JsonProperty marks members for
 * Newtonsoft.Json. The two mapped classes disable structure sync, so FreeSql does not create or
 * alter the table from them.
 */
using DORVOLIO.Models.Entity;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.ComponentModel;

namespace DORVOLIO.Models.Dto
{
    /// <summary>
    /// Carries the full product view: prices, stock, category, remarks and the navigation lists.
    /// Unlike the two mapped classes further down, it names no table of its own.
    /// </summary>
    public class ProductsDto : DataTableBase
    {
        private int _ProductID ;

        public int ProductID { get => _ProductID; set { if (_ProductID == value) return; _ProductID = value; OnPropertyChanged(); } }

        private string _BarCode ;

        /// <summary>
        /// Ordinal comparison is case-sensitive, so changing "ab12" to "AB12" counts as a change
        /// and notifies. Assigning null over null counts as equal and does not notify.
        /// </summary>
        public string BarCode { get => _BarCode; set { if (String.Equals(_BarCode , value, StringComparison.Ordinal)) return; _BarCode = value; OnPropertyChanged(); } }

        private string _UserCode ;

        public string UserCode { get => _UserCode; set { if (String.Equals(_UserCode , value, StringComparison.Ordinal)) return; _UserCode = value; OnPropertyChanged(); } }

        private string _ProductName ;

        public string ProductName { get => _ProductName; set { if (String.Equals(_ProductName , value, StringComparison.Ordinal)) return; _ProductName = value; OnPropertyChanged(); } }

        private decimal _UnitPrice ;

        /// <summary>
        /// Decimal equality ignores scale, so setting 10.50m over 10.5m is treated as unchanged and
        /// raises no notification; UnitPrice2 and Tax behave the same.
        /// </summary>
        [DisplayName("售价")]
        public decimal UnitPrice { get => _UnitPrice; set { if (decimal.Equals(_UnitPrice , value)) return; _UnitPrice = value; OnPropertyChanged(); } }

        private decimal _UnitPrice2 ;

        [DisplayName("售价2")]
        public decimal UnitPrice2 { get => _UnitPrice2; set { if (decimal.Equals(_UnitPrice2 , value)) return; _UnitPrice2 = value; OnPropertyChanged(); } }

        private int _Discount ;

        public int Discount { get => _Discount; set { if (_Discount == value) return; _Discount = value; OnPropertyChanged(); } }

        private decimal _Tax ;

        public decimal Tax { get => _Tax; set { if (decimal.Equals(_Tax , value)) return; _Tax = value; OnPropertyChanged(); } }

        /// <summary>
        /// Starts at 0 rather than null, as UnitsInStock and Views also do, so a fresh instance
        /// reports 0 until something else is assigned. Nullable.Equals treats null and 0 as
        /// different, so setting null here notifies.
        /// </summary>
        private int? _CategoryID = 0 ;

        public int? CategoryID { get => _CategoryID; set { if (Nullable.Equals(_CategoryID , value)) return; _CategoryID = value; OnPropertyChanged(); } }

        private int _QuantityPerUnit ;

        public int QuantityPerUnit { get => _QuantityPerUnit; set { if (_QuantityPerUnit == value) return; _QuantityPerUnit = value; OnPropertyChanged(); } }

        private int _QuantityPerUnit2nd ;

        public int QuantityPerUnit2nd { get => _QuantityPerUnit2nd; set { if (_QuantityPerUnit2nd == value) return; _QuantityPerUnit2nd = value; OnPropertyChanged(); } }

        private int? _UnitsInStock = 0 ;

        public int? UnitsInStock { get => _UnitsInStock; set { if (Nullable.Equals(_UnitsInStock , value)) return; _UnitsInStock = value; OnPropertyChanged(); } }

        private double? _UnitsOnOrder ;

        public double? UnitsOnOrder { get => _UnitsOnOrder; set { if (Nullable.Equals(_UnitsOnOrder , value)) return; _UnitsOnOrder = value; OnPropertyChanged(); } }

        private int? _Views = 0 ;

        public int? Views { get => _Views; set { if (Nullable.Equals(_Views , value)) return; _Views = value; OnPropertyChanged(); } }

        private string _Image ;

        public string Image { get => _Image; set { if (String.Equals(_Image , value, StringComparison.Ordinal)) return; _Image = value; OnPropertyChanged(); } }

        private string _Remark ;

        public string Remark { get => _Remark; set { if (String.Equals(_Remark , value, StringComparison.Ordinal)) return; _Remark = value; OnPropertyChanged(); } }

        private string _Leng2Remark ;

        /// <summary>
        /// StringLength = 500 gives FreeSql a 500-character limit for this column; Leng5Remark
        /// below carries the same limit.
        /// </summary>
        [JsonProperty]
        [Column(StringLength = 500)]
        public string Leng2Remark { get => _Leng2Remark; set { if (String.Equals(_Leng2Remark , value, StringComparison.Ordinal)) return; _Leng2Remark = value; OnPropertyChanged(); } }

        private string _Leng5Remark ;

        [JsonProperty]
        [Column(StringLength = 500)]
        public string Leng5Remark { get => _Leng5Remark; set { if (String.Equals(_Leng5Remark , value, StringComparison.Ordinal)) return; _Leng5Remark = value; OnPropertyChanged(); } }

        /// <summary>
        /// Navigate("ProductID") makes this a one-to-many list whose PromotionProducts rows are
        /// matched on their ProductID against this product's ProductID. The pics, specList and
        /// Barcodes lists use the same key. Equals here compares list references, so assigning a
        /// new list with the same items still notifies, while adding to or removing from the
        /// current list raises nothing from this setter.
        /// </summary>
        private List<PromotionProducts> _promotionProducts ;

        [JsonProperty]
        [Navigate("ProductID")]
        public virtual List<PromotionProducts> promotionProducts { get => _promotionProducts; set { if (Equals(_promotionProducts , value)) return; _promotionProducts = value; OnPropertyChanged(); } }

        private List<ProductsPics> _pics ;

        [JsonProperty]
        [Navigate("ProductID")]
        public virtual List<ProductsPics> pics { get => _pics; set { if (Equals(_pics , value)) return; _pics = value; OnPropertyChanged(); } }

        private List<SpecList> _specList ;

        [JsonProperty]
        [Navigate("ProductID")]
        public virtual List<SpecList> specList { get => _specList; set { if (Equals(_specList , value)) return; _specList = value; OnPropertyChanged(); } }

        private CategoriesDto2 _categories ;

        /// <summary>
        /// Navigate("CategoryID") makes this a many-to-one link resolved through this object's own
        /// CategoryID, not through a key held on the category.
        /// </summary>
        [JsonProperty]
        [Navigate("CategoryID")]
        public virtual CategoriesDto2 categories { get => _categories; set { if (Equals(_categories , value)) return; _categories = value; OnPropertyChanged(); } }

        private bool _isCollect ;

        [JsonProperty]
        public bool isCollect { get => _isCollect; set { if (_isCollect == value) return; _isCollect = value; OnPropertyChanged(); } }

        private string _optionS1 ;

        [DisplayName("APP多规格")]
        [JsonProperty]
        public string OptionS1 { get => _optionS1; set { if (String.Equals(_optionS1 , value, StringComparison.Ordinal)) return; _optionS1 = value; OnPropertyChanged(); } }

        private string _optionS2 ;

        [JsonProperty]
        public string OptionS2 { get => _optionS2; set { if (String.Equals(_optionS2 , value, StringComparison.Ordinal)) return; _optionS2 = value; OnPropertyChanged(); } }

        private List<ProductMultiBarcode> _Barcodes ;

        [JsonProperty]
        [Navigate("ProductID")]
        public virtual List<ProductMultiBarcode> Barcodes { get => _Barcodes; set { if (Equals(_Barcodes , value)) return; _Barcodes = value; OnPropertyChanged(); } }
    }

    /// <summary>
    /// Minimal projection holding only identity, name, price and image. It has no navigation
    /// members, so populating it brings in no related rows.
    /// </summary>
    public class ProductsDtoNameImagePrice : DataTableBase
    {
        private int _ProductID;

        [JsonProperty]
        [DisplayName("商品标识")]
        public int ProductID { get => _ProductID; set { if (_ProductID == value) return; _ProductID = value; OnPropertyChanged(); } }
        
        private string _ProductName;
        public string ProductName { get => _ProductName; set { if (String.Equals(_ProductName, value, StringComparison.Ordinal)) return; _ProductName = value; OnPropertyChanged(); } }

        private decimal _UnitPrice;

        public decimal UnitPrice { get => _UnitPrice; set { if (decimal.Equals(_UnitPrice, value)) return; _UnitPrice = value; OnPropertyChanged(); } }

        private string _Image;

        public string Image { get => _Image; set { if (String.Equals(_Image, value, StringComparison.Ordinal)) return; _Image = value; OnPropertyChanged(); } }
        
    }

    /// <summary>
    /// Maps onto the Products table without letting FreeSql sync its structure. On top of
    /// ProductsBaseRes2's members it adds six extra price tiers, the pack size, a storage location
    /// and two yes/no flags.
    /// </summary>
    [Table(Name = "Products", DisableSyncStructure = true)]
    public class ProductsFullApp : ProductsBaseRes2
    {
        /// <summary>
        /// UnitPrice3 through UnitPrice8 all start at 0, not null, and map to decimal(19,4), so
        /// stored values keep four decimal places. Position orders them 9 through 14 among the
        /// columns.
        /// </summary>
        private decimal? _UnitPrice3 = 0;

        [JsonProperty]
        [Column(DbType = "decimal(19,4)", Position = 9)]
        [DisplayName("售价3")]
        public decimal? UnitPrice3
        {
            get
            {
                return _UnitPrice3;
            }
            set
            {
                // The arguments are decimal?, so this resolves to the static object-based Equals.
                // Null against null counts as unchanged, null against 0 counts as a change, and 0m
                // against 0.00m counts as unchanged. The setters of UnitPrice4 through UnitPrice8
                // compare the same way.
                if (decimal.Equals(_UnitPrice3, value)) return;
                _UnitPrice3 = value;
                OnPropertyChanged();
            }
        }

        private decimal? _UnitPrice4 = 0;

        [JsonProperty]
        [Column(DbType = "decimal(19,4)", Position = 10)]
        [DisplayName("售价4")]
        public decimal? UnitPrice4
        {
            get
            {
                return _UnitPrice4;
            }
            set
            {
                if (decimal.Equals(_UnitPrice4, value)) return;
                _UnitPrice4 = value;
                OnPropertyChanged();
            }
        }

        private decimal? _UnitPrice5 = 0;

        [JsonProperty]
        [Column(DbType = "decimal(19,4)", Position = 11)]
        [DisplayName("售价5")]
        public decimal? UnitPrice5
        {
            get
            {
                return _UnitPrice5;
            }
            set
            {
                if (decimal.Equals(_UnitPrice5, value)) return;
                _UnitPrice5 = value;
                OnPropertyChanged();
            }
        }

        private decimal? _UnitPrice6 = 0;

        [JsonProperty]
        [Column(DbType = "decimal(19,4)", Position = 12)]
        [DisplayName("售价6")]
        public decimal? UnitPrice6
        {
            get
            {
                return _UnitPrice6;
            }
            set
            {
                if (decimal.Equals(_UnitPrice6, value)) return;
                _UnitPrice6 = value;
                OnPropertyChanged();
            }
        }

        private decimal? _UnitPrice7 = 0;

        [JsonProperty]
        [Column(DbType = "decimal(19,4)", Position = 13)]
        [DisplayName("售价7")]
        public decimal? UnitPrice7
        {
            get
            {
                return _UnitPrice7;
            }
            set
            {
                if (decimal.Equals(_UnitPrice7, value)) return;
                _UnitPrice7 = value;
                OnPropertyChanged();
            }
        }

        private decimal? _UnitPrice8 = 0;

        [JsonProperty]
        [Column(DbType = "decimal(19,4)", Position = 14)]
        [DisplayName("售价8")]
        public decimal? UnitPrice8
        {
            get
            {
                return _UnitPrice8;
            }
            set
            {
                if (decimal.Equals(_UnitPrice8, value)) return;
                _UnitPrice8 = value;
                OnPropertyChanged();
            }
        }

        /// <summary>
        /// Defaults to 1, and the getter also turns a stored 0 into 1, so readers never see a pack
        /// size of 0. For example, after setting 0 the field holds 0 but QuantityPerUnit reads 1.
        /// Unlike the other setters, this one goes through SetProperty with the field passed by
        /// reference.
        /// </summary>
        private int quantityPerUnit = 1;

        [JsonProperty]
        [DisplayName("小包")]
        [Column(Position = 4)]
        public int QuantityPerUnit { get => quantityPerUnit == 0 ? 1 : quantityPerUnit; set => this.SetProperty(ref quantityPerUnit, value); }

        /// <summary>
        /// StringLength = 100 caps the storage location column at 100 characters.
        /// </summary>
        private string _StorageLocation;
        [JsonProperty]
        [DisplayName("存放位置")]
        [Column(StringLength = 100)]
        public string StorageLocation { get => _StorageLocation; set { if (String.Equals(_StorageLocation, value, StringComparison.Ordinal)) return; _StorageLocation = value; OnPropertyChanged(); } }

        /// <summary>
        /// Option6 and Option7 both start at 否 (0). MapType = typeof(int) stores the enum as its
        /// integer value, 0 or 1, rather than as its name.
        /// </summary>
        private Enum启用状态 _Option6 = Enum启用状态.否;

        [JsonProperty]
        [DisplayName("App隐藏")]
        [Column(MapType = typeof(int))]
        public Enum启用状态 Option6 { get => _Option6; set { if (_Option6 == value) return; _Option6 = value; OnPropertyChanged(); } }

        private Enum启用状态 _Option7 = Enum启用状态.否;
        [JsonProperty]
        [DisplayName("批发")]
        [Column(MapType = typeof(int))]
        public Enum启用状态 Option7 { get => _Option7; set { if (_Option7 == value) return; _Option7 = value; OnPropertyChanged(); } }

        /// <summary>
        /// Declared inside ProductsFullApp, so code elsewhere must name it
        /// ProductsFullApp.Enum启用状态. The explicit values 0 and 1 are what the int-mapped columns
        /// hold, so renumbering them would change how existing rows read.
        /// </summary>
        public enum Enum启用状态 : int
        {
            否 = 0,
            是 = 1,
        }
    }

    /// <summary>
    /// Reads only identity, the two codes, the name and stock from the same Products table, again
    /// without structure sync.
    /// </summary>
    [Table(Name = "Products", DisableSyncStructure = true)]
    public class ProductsNameOnly : DataTableBase
    {
        private int _ProductID ;

        /// <summary>
        /// IsIdentity marks ProductID as database-generated, so FreeSql leaves it out of inserts
        /// and takes the value the database assigns.
        /// </summary>
        [JsonProperty]
        [Column(IsIdentity = true)]
        public int ProductID { get => _ProductID; set { if (_ProductID == value) return; _ProductID = value; OnPropertyChanged(); } }

        private string _BarCode ;

        /// <summary>
        /// BarCode and UserCode are both capped at 128 characters by StringLength.
        /// </summary>
        [JsonProperty]
        [Column(StringLength = 128)]
        [DisplayName("条码")]
        public string BarCode { get => _BarCode; set { if (String.Equals(_BarCode , value, StringComparison.Ordinal)) return; _BarCode = value; OnPropertyChanged(); } }

        private string _UserCode ;

        [JsonProperty]
        [Column(StringLength = 128)]
        [DisplayName("编号")]
        public string UserCode { get => _UserCode; set { if (String.Equals(_UserCode , value, StringComparison.Ordinal)) return; _UserCode = value; OnPropertyChanged(); } }

        private string _ProductName ;

        [JsonProperty]
        [DisplayName("品名")]
        public string ProductName { get => _ProductName; set { if (String.Equals(_ProductName , value, StringComparison.Ordinal)) return; _ProductName = value; OnPropertyChanged(); } }

        /// <summary>
        /// Stock is double? here but int? in ProductsDto, so copying between the two needs an
        /// explicit conversion. A fractional stock such as 2.5 cannot pass into ProductsDto
        /// unchanged. Position = 17 sets its place in column order.
        /// </summary>
        private double? _UnitsInStock ;

        [JsonProperty]
        [Column(Position = 17)]
        [DisplayName("库存")]
        public double? UnitsInStock { get => _UnitsInStock; set { if (Nullable.Equals(_UnitsInStock , value)) return; _UnitsInStock = value; OnPropertyChanged(); } }
    }

}
