/*
 * Describes one product row of the Products table as an object that raises change notifications,
 * serializes to JSON and carries FreeSql mapping and validation attributes. Each setter compares
 * with the stored value first and returns on equality, so a repeated assignment raises nothing.
 * Two getters are derived: BarCode falls back to UserCode, and PhotoUrl is built from UserCode,
 * which is why the UserCode setter also announces both. Navigation properties link a product to
 * import and replacement records by BarCode or ProductID.
 */
using DORVOLIO.Enums;
using FreeSql;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Diagnostics;
using System.Diagnostics.CodeAnalysis;

namespace DORVOLIO.Models.Dto
{
    /// <summary>
    /// OptIn means only members marked JsonProperty are serialized, so the navigation properties
    /// below stay out of JSON. DisableSyncStructure keeps FreeSql from creating or altering the
    /// Products table from this class, and the two Index attributes declare UserCode and BarCode as
    /// unique.
    /// </summary>
    [JsonObject(MemberSerialization.OptIn)]
    [Table(Name = "Products", DisableSyncStructure = true)]
    [Index("uk_UserCode", nameof(UserCode), true)]
    [Index("uk_BarCode", nameof(BarCode), true)]
    public class ProductsBase : DataTableBase
    {
        /// <summary>
        /// 主键 自增
        /// </summary>
        [JsonProperty]
        [Column(IsIdentity = true, Position = 0)]
        [DisplayName("ID")]
        public int ProductID
        {
            // Identity key filled in by the database on insert; the setter writes the field
            // directly and notifies only on a real change.
            get { return _ProductID; }
            set
            {
                if (_ProductID == value) return;
                _ProductID = value;
                OnPropertyChanged(nameof(ProductID));
            }
        }

        /// <summary>
        /// 编码
        /// </summary>
        [JsonProperty]
        [Column(StringLength = 128, Position = 1)]
        [DisplayName("编号"), Required(ErrorMessage = "{0}不能为空")]
        public string UserCode
        {
            get { return userCode; }
            set
            {
                // Ordinal comparison, so values that differ only in letter case count as a change.
                if (string.Equals(userCode, value, StringComparison.Ordinal)) return;
                SetProperty(ref userCode, value);
                // The BarCode and PhotoUrl getters both read userCode, so they are announced here
                // too; without this, bound views would keep showing a stale barcode and image path
                // after the code changes.
                OnPropertyChanged(nameof(BarCode));
                OnPropertyChanged(nameof(PhotoUrl));
            }
        }

        /// <summary>
        /// 条码
        /// 没必要小写
        /// </summary>
        [JsonProperty]
        [Column(StringLength = 128, Position = 2)]
        [DisplayName("条码"), Required(ErrorMessage = "{0}不能为空")]
        public string BarCode
        {
            // An empty or whitespace barcode reads as the user code: with barCode " " and userCode
            // "A100" this returns "A100". The setter compares against the raw field, so assigning
            // "A100" in that case still counts as a change and is stored.
            get => string.IsNullOrWhiteSpace(barCode)?userCode:barCode;
            set
            {
                if (string.Equals(barCode, value, StringComparison.Ordinal)) return;
                SetProperty(ref barCode, value);
            }
        }

        /// <summary>
        /// 产品名称
        /// </summary>
        [JsonProperty]
        [Column(Position = 3)]
        [DisplayName("名称"), Required(ErrorMessage = "商品{0}不能为空")]
        public string ProductName
        {
            get { return productName; }
            set
            {
                if (string.Equals(productName, value, StringComparison.Ordinal)) return;
                SetProperty(ref productName, value);
            }
        }

        /// <summary>
        /// 进价
        /// </summary>
        [JsonProperty]
        [Column(DbType = "decimal(19,4)", Position = 6)]
        [DisplayName("进价")]
        public decimal? PricePurchase
        {
            // Nullable purchase price in a decimal(19,4) column, so up to four decimal places
            // survive a round trip to the database.
            get => pricePurchase;
            set
            {
                if (pricePurchase == value) return;
                SetProperty(ref pricePurchase, value);
            }
        }
        /// <summary>
        /// 单价
        /// </summary>
        [JsonProperty]
        [Column(DbType = "decimal(19,4)", Position = 7)]
        [DisplayName("售价")]
        public decimal UnitPrice
        {
            get { return unitPrice; }
            set
            {
                if (unitPrice == value) return;
                SetProperty(ref unitPrice, value);
            }
        }




        /// <summary>
        /// 单价2  POS专用
        /// </summary>
        [JsonProperty]
        [Column(DbType = "decimal(19,4)", Position = 8)]
        [DisplayName("售价2")]
        public decimal? UnitPrice2
        {
            // Like ProductID, this writes the field and raises the notification itself instead of
            // going through SetProperty.
            get => _UnitPrice2;
            set
            {
                if (_UnitPrice2 == value) return;
                _UnitPrice2 = value;
                OnPropertyChanged(nameof(UnitPrice2));
            }
        }



        /// <summary>
        /// 税率
        /// </summary>
        [JsonProperty]
        [Column(Position = 15)]
        [DisplayName("税率")]
        [Range(0, 1, ErrorMessage = "{0}范围 (0.00 - 1.00)")]
        public float Tax
        {
            // The Range attribute allows 0 to 1, so a rate is a fraction (0.21 for 21 percent, the
            // field's starting value). The check is exact float equality, so only a bit-identical
            // value is skipped.
            get { return tax; }
            set
            {
                if (tax == value) return;
                SetProperty(ref tax, value);
            }
        }
        /// <summary>
        /// 折扣
        /// </summary>
        [JsonProperty]
        [Column(Position = 16)]
        [DisplayName("折扣")]
        [Range(typeof(int), "0", "100", ErrorMessage = "{0}范围 (0-100).")]
        public int Discount
        {
            get { return discount; }
            set
            {
                if (discount == value) return;
                SetProperty(ref discount, value);
            }
        }

        /// <summary>
        /// 库存
        /// </summary>
        [JsonProperty]
        [Column(Position = 17)]
        [DisplayName("库存")]
        public double? UnitsInStock
        {
            get { return unitsInStock; }
            set
            {
                if (unitsInStock == value) return;
                // SetProperty's result decides whether the Unit2 and Unit3 notifications go out.
                // These names are string literals rather than nameof, so renaming those properties
                // will not be flagged by the compiler.
                if (SetProperty(ref unitsInStock, value))
                {
                    OnPropertyChanged("Unit2");
                    OnPropertyChanged("Unit3");
                }

            }
        }

        /// <summary>
        /// 正常\volleig
        /// </summary>
        [JsonProperty]
        [DisplayName("状态")]
        [Column(MapType = typeof(int))]
        public 商品状态? MarketingNO
        {
            // Stored as an int column through MapType; a new product starts as 商品状态.正常.
            get => _type;
            set
            {
                if (_type == value) return;
                _type = value;
                OnPropertyChanged(nameof(MarketingNO));
            }
        }


        /// <summary>
        /// 链接到这款产品的图像
        /// </summary> 
        [JsonProperty]
        [Column(IsIgnore = true)]
        [DisplayName("图片")]
        public string PhotoUrl
        {
            // Always derived and never stored (IsIgnore): UserCode "A100" gives
            // "Product/A100.jpg", and a null UserCode gives "Product/.jpg".
            get => $"Product/{UserCode}.jpg";
            set
            {
                // The assigned value is discarded; a differing value only raises a notification,
                // and the next read still returns the path built from UserCode.
                if (string.Equals(PhotoUrl, value, StringComparison.Ordinal)) return;
                OnPropertyChanged(nameof(PhotoUrl));
            }
        }


        /// <summary>
        /// 名称2
        /// </summary>
        [JsonProperty]
        [DisplayName("名称2")]
        public string ProductName2
        {
            // No Column attribute, so FreeSql maps this by its default rules, with no fixed
            // position or length.
            get { return productName2; }
            set
            {
                if (string.Equals(productName2, value, StringComparison.Ordinal)) return;
                SetProperty(ref productName2, value);
            }
        }


        /// <summary>
        /// 小程序排序
        /// </summary>
        [JsonProperty]
        [DisplayName("排序")]
        public string OptionS2
        {
            get => _OptionS2;
            set
            {
                if (string.Equals(_OptionS2, value, StringComparison.Ordinal)) return;
                _OptionS2 = value;
                OnPropertyChanged(nameof(OptionS2));
            }
        }


        #region 仅显示关联字段

        /// <summary>
        /// 进货单
        /// </summary>
        [Navigate(nameof(BarCode))]
        public virtual ProductsImport2 ProductsImports
        {
            // Navigate(nameof(BarCode)) has FreeSql find the linked import record by this
            // product's BarCode; it carries no JsonProperty, so it is not serialized.
            get => _ProductsImports;
            set
            {
                if (Equals(_ProductsImports, value)) return;
                _ProductsImports = value;
                OnPropertyChanged(nameof(ProductsImports));
            }
        }

        /// <summary>
        /// 进货单
        /// </summary>
        [Navigate(nameof(BarCode))]
        public virtual ProductsImportRes ProductsResImports
        {
            get => _ProductsResImports;
            set
            {
                if (Equals(_ProductsResImports, value)) return;
                _ProductsResImports = value;
                OnPropertyChanged(nameof(ProductsResImports));
            }
        }
        /// <summary>
        /// Unlike the two links above, this one is keyed on ProductID.
        /// </summary>
        [Navigate(nameof(ProductID))]
        public virtual ProductsReplace ProductsReplaces
        {
            get => _ProductsReplaces;
            set
            {
                if (Equals(_ProductsReplaces, value)) return;
                _ProductsReplaces = value;
                OnPropertyChanged(nameof(ProductsReplaces));
            }
        }

        #endregion

        #region 实体变量




        /// <summary>
        /// Backing fields; their initializers give a new product zero prices, zero stock, zero
        /// discount and a 0.21 tax rate before any assignment.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private int _ProductID;
        private string userCode;
        /// <summary>
        /// Raw barcode as assigned; read through BarCode, which substitutes userCode when this is
        /// empty or whitespace.
        /// </summary>
        private string barCode; 
        private string productName; 
        private decimal? pricePurchase = 0M;
        private decimal unitPrice = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private decimal? _UnitPrice2 = 0;
        private float tax = 0.21f;
        private int discount = 0;
        private double? unitsInStock = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private 商品状态? _type= 商品状态.正常;
        private string productName2; 
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private string _OptionS2;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private ProductsImport2 _ProductsImports;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private ProductsImportRes _ProductsResImports;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private ProductsReplace _ProductsReplaces;


        #endregion

    }
}
