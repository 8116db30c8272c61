/*
 * Defines the product row that FreeSql maps to a database table and that Newtonsoft.Json
 * serializes. Each public property wraps a private backing field. Its setter compares the incoming
 * value with the field and returns early when they match. Otherwise it stores the value and then
 * calls the inherited OnPropertyChanged with the property's name, so a notification only follows a
 * real change. A few getters turn a null field into 0, and JSON output sees that 0 instead of
 * null. The class attributes put unique indexes on BarCode and UserCode, and opt-in serialization
 * limits JSON to members marked JsonProperty, which leaves the Categories navigation out.
 */
using System;
using System.Data;
using System.Diagnostics;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using DORVOLIO.Models.Dto;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;

namespace DORVOLIO.Models.Entity
{
    // Products
    [JsonObject(MemberSerialization.OptIn)]
    [Index("uk_BarCode", nameof(BarCode), true)]
    [Index("uk_UserCode", nameof(UserCode), true)]
    public class Products : DataTableBase
    {
        /// <summary>
        /// The backing fields carry DebuggerBrowsableState.Never so that debugger variable windows
        /// list only the public properties. The few fields without it stay visible, which lets the
        /// debugger show raw nulls that some getters report as 0.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _ibnumber = null;
        /// <summary>
        /// Starts at 0 on a new object. The identity column on ProductID means the database, not
        /// this class, assigns the real key on insert.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int _ProductID;

 

        /// <summary>
        /// The class-level unique index uk_BarCode makes the database refuse a second row with the
        /// same BarCode. The setter itself checks neither uniqueness nor length, so an unsaved
        /// object accepts any value.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _BarCode;
        /// <summary>
        /// Covered by the unique index uk_UserCode, so two stored products cannot share a UserCode.
        /// Like BarCode, this is enforced only by the table.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _UserCode;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _ProductName;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _ProductName2;

        /// <summary>
        /// Initialised from the local clock as a year-month-day string with dashes, fixed once when
        /// the object is constructed. It is not refreshed later unless code assigns ProductName3.
        /// When Newtonsoft builds the object from JSON that omits ProductName3, this
        /// construction-time date remains.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _ProductName3 = System.DateTime.Now.ToString("yyyy-MM-dd");


        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _ProductName4;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _ProductName5;


        /// <summary>
        /// Through their properties, all price fields map to decimal(19,4) columns. Only UnitPrice
        /// is a non-nullable decimal, so it reads 0 on a new object while the other prices read
        /// null until set.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal? _PricePurchase;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal _UnitPrice;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal? _UnitPrice2;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal? _UnitPrice3;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal? _UnitPrice4;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal? _UnitPrice5;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal? _UnitPrice6;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal? _UnitPrice7;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal? _UnitPrice8;

        /// <summary>
        /// Stored like the other prices. Nothing in this class averages UnitPrice to UnitPrice8
        /// into this field, so it holds only what a caller assigns.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal? _UnitPriceAVG;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal? _UnitPriceLast;

        /// <summary>
        /// The 0.21 default is a float, so it holds the nearest binary value rather than exactly
        /// 0.21. Unlike most fields it is left visible to the debugger, which shows the raw null
        /// that the Tax getter reports as 0.
        /// </summary>
        private float? _Tax = 0.21f;

        /// <summary>
        /// New products start with SupplierID 1, and CategoryID below also starts at 1. An object
        /// saved without setting them therefore carries 1 in both columns, and the Categories
        /// navigation follows CategoryID 1.
        /// </summary>
        private int? _SupplierID = 1;


        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? _CategoryID = 1;

        /// <summary>
        /// Both pack quantities default to 1 and are non-nullable ints, so they can never be read
        /// as null.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int _QuantityPerUnit = 1;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int _QuantityPerUnit2nd = 1;

        /// <summary>
        /// The three stock quantities default to 0, and their getters also turn a later null into
        /// 0. These fields stay debugger-visible, so the raw null can still be seen there.
        /// </summary>
        private double? _UnitsInStock = 0;

        private double? _UnitsOnOrder = 0;

        private double? _UnitsOnPurchase = 0;

        /// <summary>
        /// Defaults to 0. Its getter returns the raw field, so null assigned later is read back as
        /// null.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? _MarketingNO = 0;

        /// <summary>
        /// Defaults to false rather than null, so a new product reads as not discontinued. The
        /// setter still accepts null and the getter returns it unchanged.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool? _Discontinued = false;

        /// <summary>
        /// Visible to the debugger, like the other fields whose getters replace null with 0.
        /// </summary>
        private int? _Discount = 0;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime? _DtoStartDate;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime? _DtoExipDate;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _Remark;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private double? _ReorderLevel;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _StorageLocation;

        /// <summary>
        /// A plain string capped at 128 characters by its column. This class neither fills nor
        /// checks it.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _timestamp;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _Picture;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _fjson;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _fjson2;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool? _hide;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _Leng2ProductName;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _Leng3ProductName;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _Leng4ProductName;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _Leng5ProductName;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _Leng2Remark;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _Leng3Remark;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _Leng4Remark;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _Leng5Remark;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _BigProductID;

       

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _colorsize;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal? _PriceFactory;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal? _PriceTransport;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private double? _QuantityTotal;

        /// <summary>
        /// The four dimensions start at 0. Unlike the stock fields, their getters return null once
        /// null is assigned.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private double? _height = 0;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private double? _width = 0;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private double? _length = 0;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private double? _weight = 0;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private double? _MaxBultos2nd;

        /// <summary>
        /// Among the integer options, only Option1 has a default and a getter that turns null into
        /// 0. Option2 to Option8 start as null and are returned as stored.
        /// </summary>
        private int? _Option1 = 0;


        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? _UnboxLevel;

        /// <summary>
        /// Holds the array reference itself, not a copy made by this class. The Image setter
        /// decides change by that reference.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private byte[] _Image;

        /// <summary>
        /// Defaults to 0, but the getter returns the raw field, so assigning null makes Views read
        /// null.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? _Views = 0;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private Guid? _UUID;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? _SellerID;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _Color;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? _limit;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? _limitQty;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _Parent;

        /// <summary>
        /// Defaults to 1 as a float. Its getter returns null if null is assigned.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private float? _Step = 1f;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? _Option2;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? _Option3;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? _Option4;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? _Option5;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? _Option6;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? _Option7;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? _Option8;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _OptionS1;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _OptionS2;
        /// <summary>
        /// IsIgnore tells FreeSql not to map this property to a column, yet JsonProperty keeps it
        /// in JSON. Its value therefore exists only in memory and in serialized payloads, not in
        /// the table.
        /// </summary>
        [JsonProperty]
        [Column(IsIgnore = true)]
        public string ibnumber
        {
            get => _ibnumber;
            set
            {
                // Ordinal comparison matches exact characters with no culture rules or case
                // folding. Changing "ab" to "AB" notifies, while assigning null over null returns
                // here without notifying.
                if (string.Equals(_ibnumber, value, System.StringComparison.Ordinal))
                    return;
                // The field is written before OnPropertyChanged runs, so any handler that reads
                // ibnumber already gets the new value. Reversing these two steps would hand
                // listeners the old value.
                _ibnumber = value;
                OnPropertyChanged("ibnumber");
            }
        }

        #region Public Properties

        /// <summary>
        /// IsIdentity marks the key as database-generated. With JsonProperty the key also travels
        /// in JSON, and an incoming value goes through this setter and overwrites the field.
        /// </summary>
        [JsonProperty]
        [Column(IsIdentity = true)]
        public int ProductID
        {
            get => _ProductID;
            set
            {
                // A plain int compare, so assigning 0 to a new object is a no-op that sends no
                // notification.
                if (_ProductID == value) return;
                _ProductID = value;
                OnPropertyChanged("ProductID");
            }
        }

     

       

        /// <summary>
        /// Labelled "barcode" for display. The 128-character column limit is not checked here.
        /// </summary>
        [DisplayName("条码"), JsonProperty]
        [Column(StringLength = 128)]
        public string BarCode
        {
            get { return _BarCode; }
            set
            {
                if (string.Equals(_BarCode, value, System.StringComparison.Ordinal))
                    return;
                _BarCode = value;
                OnPropertyChanged("BarCode");
            }
        }

        /// <summary>
        /// Labelled as a code or number for display. Together with the unique index, this makes it
        /// a second alternate key next to BarCode.
        /// </summary>
        [JsonProperty]
        [DisplayName("编号")]
        [Column(StringLength = 128)]
        public string UserCode
        {
            get { return _UserCode; }
            set
            {
                if (string.Equals(_UserCode, value, System.StringComparison.Ordinal))
                    return;
                _UserCode = value;
                OnPropertyChanged("UserCode");
            }
        }

        /// <summary>
        /// No Column attribute, so the column length is whatever FreeSql uses by default for
        /// strings.
        /// </summary>
        [JsonProperty]
        [DisplayName("商品名称")]
        public string ProductName
        {
            get { return _ProductName; }
            set
            {
                if (string.Equals(_ProductName, value, System.StringComparison.Ordinal))
                    return;
                _ProductName = value;
                OnPropertyChanged("ProductName");
            }
        }

        [JsonProperty]
        public string ProductName2
        {
            get { return _ProductName2; }
            set
            {
                if (string.Equals(_ProductName2, value, System.StringComparison.Ordinal))
                    return;
                _ProductName2 = value;
                OnPropertyChanged("ProductName2");
            }
        }

        /// <summary>
        /// Labelled "edit date" but kept as a string, so any sorting or comparing is done on the
        /// text. The initialiser's year-month-day form sorts correctly as text, but a value
        /// assigned elsewhere need not follow that form.
        /// </summary>
        [JsonProperty]
        [DisplayName("编辑日期")]
        public string ProductName3
        {
            get { return _ProductName3; }
            set
            {
                if (string.Equals(_ProductName3, value, System.StringComparison.Ordinal))
                    return;
                _ProductName3 = value;
                OnPropertyChanged("ProductName3");
            }
        }

        /// <summary>
        /// Labelled "shelf life" and stored as free text. Nothing here parses it as a date or a
        /// duration.
        /// </summary>
        [JsonProperty]
        [DisplayName("保质期")]
        public string ProductName4
        {
            get { return _ProductName4; }
            set
            {
                if (string.Equals(_ProductName4, value, System.StringComparison.Ordinal))
                    return;
                _ProductName4 = value;
                OnPropertyChanged("ProductName4");
            }
        }

        [JsonProperty]
        public string ProductName5
        {
            get { return _ProductName5; }
            set
            {
                if (string.Equals(_ProductName5, value, System.StringComparison.Ordinal))
                    return;
                _ProductName5 = value;
                OnPropertyChanged("ProductName5");
            }
        }

        [JsonProperty]
        [Column(DbType = "decimal(19,4)")]
        public decimal? PricePurchase
        {
            get { return _PricePurchase; }
            set
            {
                // Lifted decimal equality compares values, not scale. Changing 5.0 to 5.00 counts
                // as equal, so the field keeps 5.0 and no notification is sent. Null to null is
                // equal, but null to 0 is a change.
                if (_PricePurchase == value)
                    return;
                _PricePurchase = value;
                OnPropertyChanged("PricePurchase");
            }
        }

        /// <summary>
        /// The only non-nullable price. decimal(19,4) allows fifteen digits before the point and
        /// four after it, so an amount such as 12.34567 carries more precision than the column can
        /// keep.
        /// </summary>
        [JsonProperty]
        [Column(DbType = "decimal(19,4)")]
        public decimal UnitPrice
        {
            get { return _UnitPrice; }
            set
            {
                if (_UnitPrice == value)
                    return;
                _UnitPrice = value;
                OnPropertyChanged("UnitPrice");
            }
        }

        [JsonProperty]
        [Column(DbType = "decimal(19,4)")]
        public decimal? UnitPrice2
        {
            get { return _UnitPrice2; }
            set
            {
                if (_UnitPrice2 == value)
                    return;
                _UnitPrice2 = value;
                OnPropertyChanged("UnitPrice2");
            }
        }

        [JsonProperty]
        [Column(DbType = "decimal(19,4)")]
        public decimal? UnitPrice3
        {
            get { return _UnitPrice3; }
            set
            {
                if (_UnitPrice3 == value)
                    return;
                _UnitPrice3 = value;
                OnPropertyChanged("UnitPrice3");
            }
        }

        [JsonProperty]
        [Column(DbType = "decimal(19,4)")]
        public decimal? UnitPrice4
        {
            get { return _UnitPrice4; }
            set
            {
                if (_UnitPrice4 == value)
                    return;
                _UnitPrice4 = value;
                OnPropertyChanged("UnitPrice4");
            }
        }

        [JsonProperty]
        [Column(DbType = "decimal(19,4)")]
        public decimal? UnitPrice5
        {
            get { return _UnitPrice5; }
            set
            {
                if (_UnitPrice5 == value)
                    return;
                _UnitPrice5 = value;
                OnPropertyChanged("UnitPrice5");
            }
        }

        [JsonProperty]
        [Column(DbType = "decimal(19,4)")]
        public decimal? UnitPrice6
        {
            get { return _UnitPrice6; }
            set
            {
                if (_UnitPrice6 == value)
                    return;
                _UnitPrice6 = value;
                OnPropertyChanged("UnitPrice6");
            }
        }

        [JsonProperty]
        [Column(DbType = "decimal(19,4)")]
        public decimal? UnitPrice7
        {
            get { return _UnitPrice7; }
            set
            {
                if (_UnitPrice7 == value)
                    return;
                _UnitPrice7 = value;
                OnPropertyChanged("UnitPrice7");
            }
        }

        [JsonProperty]
        [Column(DbType = "decimal(19,4)")]
        public decimal? UnitPrice8
        {
            get { return _UnitPrice8; }
            set
            {
                if (_UnitPrice8 == value)
                    return;
                _UnitPrice8 = value;
                OnPropertyChanged("UnitPrice8");
            }
        }

        [JsonProperty]
        [Column(DbType = "decimal(19,4)")]
        public decimal? UnitPriceAVG
        {
            get { return _UnitPriceAVG; }
            set
            {
                if (_UnitPriceAVG == value)
                    return;
                _UnitPriceAVG = value;
                OnPropertyChanged("UnitPriceAVG");
            }
        }

        [JsonProperty]
        [Column(DbType = "decimal(19,4)")]
        public decimal? UnitPriceLast
        {
            get { return _UnitPriceLast; }
            set
            {
                if (_UnitPriceLast == value)
                    return;
                _UnitPriceLast = value;
                OnPropertyChanged("UnitPriceLast");
            }
        }

        /// <summary>
        /// No Column attribute, so FreeSql chooses the column type for float? itself.
        /// </summary>
        [JsonProperty]
        public float? Tax
        {
            get
            {
                // Null reads as 0, and Newtonsoft serializes through this getter, so JSON never
                // carries null for Tax. Example: starting from 0.21, assigning null stores null
                // and notifies, after which both the getter and the JSON give 0.
                return this._Tax ?? 0;
            }
            set
            {
                // The compare uses the raw field, not the getter. When the field is null,
                // assigning 0 still counts as a change and notifies, even though readers saw 0
                // both before and after.
                if (this._Tax == value)
                    return;
                this._Tax = value;
                OnPropertyChanged("Tax");
            }
        }

        [JsonProperty]
        public int? SupplierID
        {
            get
            {
                // Unlike Tax, the raw field is returned, so a null assigned here is read back as
                // null.
                return this._SupplierID;
            }
            set
            {
                if (_SupplierID == value)
                    return;
                this._SupplierID = value;
                OnPropertyChanged("SupplierID");
            }
        }

        // CategoryID
        [JsonProperty]
        public int? CategoryID
        {
            get { return _CategoryID; }
            set
            {
                if (_CategoryID == value)
                    return;
                _CategoryID = value;
                OnPropertyChanged("CategoryID");
            }
        }

        /// <summary>
        /// A non-nullable int, so an incoming JSON null for this property makes Newtonsoft throw
        /// instead of assigning a value.
        /// </summary>
        [JsonProperty]
        public int QuantityPerUnit
        {
            get { return _QuantityPerUnit; }
            set
            {
                if (_QuantityPerUnit == value)
                    return;
                _QuantityPerUnit = value;
                OnPropertyChanged("QuantityPerUnit");
            }
        }

        [JsonProperty]
        public int QuantityPerUnit2nd
        {
            get { return _QuantityPerUnit2nd; }
            set
            {
                if (_QuantityPerUnit2nd == value)
                    return;
                _QuantityPerUnit2nd = value;
                OnPropertyChanged("QuantityPerUnit2nd");
            }
        }

        [JsonProperty]
        public double? UnitsInStock
        {
            get
            {
                // A null stock is indistinguishable from 0 to anyone reading this property.
                // Because the type is double, fractional quantities such as 2.5 are allowed.
                return this._UnitsInStock ?? 0;
            }
            set
            {
                // Double equality means assigning NaN always notifies, because NaN never equals
                // itself.
                if (this._UnitsInStock == value)
                    return;
                this._UnitsInStock = value;
                OnPropertyChanged("UnitsInStock");
            }
        }

        [JsonProperty]
        public double? UnitsOnOrder
        {
            get
            {
                // Same null-to-0 reading as UnitsInStock. The three stock figures are stored
                // independently, and no setter here adjusts one when another changes.
                return this._UnitsOnOrder ?? 0;
            }
            set
            {
                if (this._UnitsOnOrder == value)
                    return;
                this._UnitsOnOrder = value;
                OnPropertyChanged("UnitsOnOrder");
            }
        }

        [JsonProperty]
        public double? UnitsOnPurchase
        {
            get
            {
                return this._UnitsOnPurchase ?? 0;
            }
            set
            {
                if (this._UnitsOnPurchase == value)
                    return;
                this._UnitsOnPurchase = value;
                OnPropertyChanged("UnitsOnPurchase");
            }
        }

        /// <summary>
        /// Labelled "status" for display. It starts at 0, but null is returned unchanged if
        /// assigned.
        /// </summary>
        [JsonProperty]
        [DisplayName("状态")]
        public int? MarketingNO
        {
            get { return _MarketingNO; }
            set
            {
                if (_MarketingNO == value)
                    return;
                _MarketingNO = value;
                OnPropertyChanged("MarketingNO");
            }
        }

        [JsonProperty]
        public bool? Discontinued
        {
            // Three states are possible: true, false or null. Only false is set by default.
            get { return _Discontinued; }
            set
            {
                if (_Discontinued == value)
                    return;
                _Discontinued = value;
                OnPropertyChanged("Discontinued");
            }
        }

        [JsonProperty]
        public int? Discount
        {
            get
            {
                // Returned as 0 when null. Being an int, a discount cannot hold a fraction.
                return this._Discount ?? 0;
            }
            set
            {
                if (this._Discount == value)
                    return;
                this._Discount = value;
                OnPropertyChanged("Discount");
            }
        }

        [JsonProperty]
        public DateTime? DtoStartDate
        {
            get { return _DtoStartDate; }
            set
            {
                // DateTime equality compares ticks only, so the same clock value with a different
                // DateTimeKind counts as equal and sends no notification.
                if (_DtoStartDate == value)
                    return;
                _DtoStartDate = value;
                OnPropertyChanged("DtoStartDate");
            }
        }

        /// <summary>
        /// Nothing here checks that this date falls after DtoStartDate. Any pair is accepted,
        /// including one where either date is null.
        /// </summary>
        [JsonProperty]
        public DateTime? DtoExipDate
        {
            get { return _DtoExipDate; }
            set
            {
                if (_DtoExipDate == value)
                    return;
                _DtoExipDate = value;
                OnPropertyChanged("DtoExipDate");
            }
        }

        /// <summary>
        /// StringLength -1 asks FreeSql for its unbounded text mapping instead of a sized column.
        /// Picture uses the same setting.
        /// </summary>
        [JsonProperty]
        [Column(StringLength = -1)]
        public string Remark
        {
            get { return _Remark; }
            set
            {
                if (string.Equals(_Remark, value, System.StringComparison.Ordinal))
                    return;
                _Remark = value;
                OnPropertyChanged("Remark");
            }
        }

        [JsonProperty]
        public double? ReorderLevel
        {
            get { return _ReorderLevel; }
            set
            {
                if (_ReorderLevel == value)
                    return;
                _ReorderLevel = value;
                OnPropertyChanged("ReorderLevel");
            }
        }

        [JsonProperty]
        [DisplayName("存放位置")]
        [Column(StringLength = 100)]
        public string StorageLocation
        {
            get { return _StorageLocation; }
            set
            {
                if (string.Equals(_StorageLocation, value, System.StringComparison.Ordinal))
                    return;
                _StorageLocation = value;
                OnPropertyChanged("StorageLocation");
            }
        }

        [JsonProperty]
        [Column(StringLength = 128)]
        public string timestamp
        {
            get { return _timestamp; }
            set
            {
                if (string.Equals(_timestamp, value, System.StringComparison.Ordinal))
                    return;
                _timestamp = value;
                OnPropertyChanged("timestamp");
            }
        }


        [JsonProperty]
        [Column(StringLength = -1)]
        public string Picture
        {
            get { return _Picture; }
            set
            {
                if (string.Equals(_Picture, value, System.StringComparison.Ordinal))
                    return;
                _Picture = value;
                OnPropertyChanged("Picture");
            }
        }

        /// <summary>
        /// Negative StringLength values select FreeSql's large-text mappings, and -2 here differs
        /// from the -1 on Remark and Picture. The value is kept as a raw string and not parsed, so
        /// Newtonsoft writes it as a JSON string and escapes any JSON inside it.
        /// </summary>
        [JsonProperty]
        [Column(StringLength = -2)]
        public string fjson
        {
            get { return _fjson; }
            set
            {
                if (string.Equals(_fjson, value, System.StringComparison.Ordinal))
                    return;
                _fjson = value;
                OnPropertyChanged("fjson");
            }
        }

        [JsonProperty]
        [Column(StringLength = -2)]
        public string fjson2
        {
            get { return _fjson2; }
            set
            {
                if (string.Equals(_fjson2, value, System.StringComparison.Ordinal))
                    return;
                _fjson2 = value;
                OnPropertyChanged("fjson2");
            }
        }

        /// <summary>
        /// No default, so a new product reads null here rather than false.
        /// </summary>
        [JsonProperty]
        public bool? hide
        {
            get { return _hide; }
            set
            {
                if (_hide == value)
                    return;
                _hide = value;
                OnPropertyChanged("hide");
            }
        }

        [JsonProperty]
        public string Leng2ProductName
        {
            get { return _Leng2ProductName; }
            set
            {
                if (string.Equals(_Leng2ProductName, value, System.StringComparison.Ordinal))
                    return;
                _Leng2ProductName = value;
                OnPropertyChanged("Leng2ProductName");
            }
        }

        [JsonProperty]
        [DisplayName("产地")]
        public string Leng3ProductName
        {
            get { return _Leng3ProductName; }
            set
            {
                if (string.Equals(_Leng3ProductName, value, System.StringComparison.Ordinal))
                    return;
                _Leng3ProductName = value;
                OnPropertyChanged("Leng3ProductName");
            }
        }

        /// <summary>
        /// Leng3 to Leng5 product names carry the display labels for origin, quality tag and weight
        /// tag. They have no Column attribute, so FreeSql's default string length applies.
        /// </summary>
        [JsonProperty]
        [DisplayName("品质标签")]
        public string Leng4ProductName
        {
            get { return _Leng4ProductName; }
            set
            {
                if (string.Equals(_Leng4ProductName, value, System.StringComparison.Ordinal))
                    return;
                _Leng4ProductName = value;
                OnPropertyChanged("Leng4ProductName");
            }
        }

        [JsonProperty]
        [DisplayName("重量标签")]
        public string Leng5ProductName
        {
            get { return _Leng5ProductName; }
            set
            {
                if (string.Equals(_Leng5ProductName, value, System.StringComparison.Ordinal))
                    return;
                _Leng5ProductName = value;
                OnPropertyChanged("Leng5ProductName");
            }
        }

        /// <summary>
        /// The four Leng remarks are each capped at 500 characters by their columns. Their display
        /// labels are remark 2, internal remark, image sync status and promotion.
        /// </summary>
        [JsonProperty]
        [DisplayName("备注2")]
        [Column(StringLength = 500)]
        public string Leng2Remark
        {
            get { return _Leng2Remark; }
            set
            {
                if (string.Equals(_Leng2Remark, value, System.StringComparison.Ordinal))
                    return;
                _Leng2Remark = value;
                OnPropertyChanged("Leng2Remark");
            }
        }

        [JsonProperty]
        [DisplayName("内部备注")]
        [Column(StringLength = 500)]
        public string Leng3Remark
        {
            get { return _Leng3Remark; }
            set
            {
                if (string.Equals(_Leng3Remark, value, System.StringComparison.Ordinal))
                    return;
                _Leng3Remark = value;
                OnPropertyChanged("Leng3Remark");
            }
        }

        [JsonProperty]
        [DisplayName("图片同步状态")]
        [Column(StringLength = 500)]
        public string Leng4Remark
        {
            get { return _Leng4Remark; }
            set
            {
                if (string.Equals(_Leng4Remark, value, System.StringComparison.Ordinal))
                    return;
                _Leng4Remark = value;
                OnPropertyChanged("Leng4Remark");
            }
        }

        [JsonProperty]
        [DisplayName("活动")]
        [Column(StringLength = 500)]
        public string Leng5Remark
        {
            get { return _Leng5Remark; }
            set
            {
                if (string.Equals(_Leng5Remark, value, System.StringComparison.Ordinal))
                    return;
                _Leng5Remark = value;
                OnPropertyChanged("Leng5Remark");
            }
        }

        /// <summary>
        /// A 128-character string with no Navigate attribute, so FreeSql does not treat it as a
        /// link to another row.
        /// </summary>
        [JsonProperty]
        [Column(StringLength = 128)]
        public string BigProductID
        {
            get { return _BigProductID; }
            set
            {
                if (string.Equals(_BigProductID, value, System.StringComparison.Ordinal))
                    return;
                _BigProductID = value;
                OnPropertyChanged("BigProductID");
            }
        }

  

        /// <summary>
        /// Capped at 300 characters. The setter stores the text as given, without splitting it into
        /// parts.
        /// </summary>
        [JsonProperty]
        [Column(StringLength = 300)]
        public string colorsize
        {
            get { return _colorsize; }
            set
            {
                if (string.Equals(_colorsize, value, System.StringComparison.Ordinal))
                    return;
                _colorsize = value;
                OnPropertyChanged("colorsize");
            }
        }

    
        /// <summary>
        /// 出厂价
        /// </summary>
        [JsonProperty]
        [Column(DbType = "decimal(19,4)")]
        public decimal? PriceFactory
        {
            get { return _PriceFactory; }
            set
            {
                if (_PriceFactory == value)
                    return;
                _PriceFactory = value;
                OnPropertyChanged("PriceFactory");
            }
        }

 
        /// <summary>
        /// 区域运费价
        /// </summary>
        [JsonProperty]
        [Column(DbType = "decimal(19,4)")]
        public decimal? PriceTransport
        {
            get { return _PriceTransport; }
            set
            {
                if (_PriceTransport == value)
                    return;
                _PriceTransport = value;
                OnPropertyChanged("PriceTransport");
            }
        }


        /// <summary>
        /// Stored on its own. Nothing in this class keeps it in step with UnitsInStock or the other
        /// quantity fields.
        /// </summary>
        [JsonProperty]
        public double? QuantityTotal
        {
            get { return _QuantityTotal; }
            set
            {
                if (_QuantityTotal == value)
                    return;
                _QuantityTotal = value;
                OnPropertyChanged("QuantityTotal");
            }
        }


        [JsonProperty]
        public double? height
        {
            get
            {
                // Returns the raw field: 0 by default, but null once null is assigned, unlike the
                // stock getters that turn null into 0.
                return this._height;
            }
            set
            {
                if (this._height == value)
                    return;
                this._height = value;
                OnPropertyChanged("height");
            }
        }

        [JsonProperty]
        public double? width
        {
            get
            {
                return this._width;
            }
            set
            {
                if (this._width == value)
                    return;
                this._width = value;
                OnPropertyChanged("width");
            }
        }

        [JsonProperty]
        public double? length
        {
            get
            {
                return this._length;
            }
            set
            {
                if (this._length == value)
                    return;
                this._length = value;
                OnPropertyChanged("length");
            }
        }

        [JsonProperty]
        public double? weight
        {
            get
            {
                return this._weight;
            }
            set
            {
                if (this._weight == value)
                    return;
                this._weight = value;
                OnPropertyChanged("weight");
            }
        }

        /// <summary>
        /// Has no default, so a new product reads null here.
        /// </summary>
        [JsonProperty]
        public double? MaxBultos2nd
        {
            get { return _MaxBultos2nd; }
            set
            {
                if (_MaxBultos2nd == value)
                    return;
                _MaxBultos2nd = value;
                OnPropertyChanged("MaxBultos2nd");
            }
        }


        [JsonProperty]
        public int? Option1
        {
            get
            {
                // The only option getter that turns null into 0. Reading Option1 after assigning
                // null therefore gives 0, while Option2 would give null.
                return this._Option1 ?? 0;
            }
            set
            {
                if (this._Option1 == value)
                    return;
                this._Option1 = value;
                OnPropertyChanged("Option1");
            }
        }

        [JsonProperty]
        public int? UnboxLevel
        {
            get { return _UnboxLevel; }
            set
            {
                if (_UnboxLevel == value)
                    return;
                _UnboxLevel = value;
                OnPropertyChanged("UnboxLevel");
            }
        }

        [JsonProperty]
        public byte[] Image
        {
            get { return _Image; }
            set
            {
                // Equals(object, object) on arrays is reference equality. A new array with
                // identical bytes counts as a change and notifies, while editing bytes inside the
                // current array and assigning that same array again does not. Newtonsoft writes
                // byte[] as a base64 string.
                if (Equals(_Image, value))
                    return;
                _Image = value;
                OnPropertyChanged("Image");
            }
        }

        [JsonProperty]
        public int? Views
        {
            get
            {
                // Unlike the stock getters, null is passed through, so Views can read null after a
                // null assignment.
                return this._Views;
            }
            set
            {
                if (this._Views == value)
                    return;
                this._Views = value;
                OnPropertyChanged("Views");
            }
        }

        [JsonProperty]
        [Column(StringLength = 450)]
        public Guid? UUID
        {
            // Left null on new objects. Nothing here generates a Guid, so a value exists only once
            // it is assigned or loaded.
            get { return _UUID; }
            set
            {
                if (_UUID == value)
                    return;
                _UUID = value;
                OnPropertyChanged("UUID");
            }
        }

        [JsonProperty]
        public int? SellerID
        {
            get { return _SellerID; }
            set
            {
                if (_SellerID == value)
                    return;
                _SellerID = value;
                OnPropertyChanged("SellerID");
            }
        }

        [JsonProperty]
        [Column(StringLength = 128)]
        public string Color
        {
            get { return _Color; }
            set
            {
                if (string.Equals(_Color, value, System.StringComparison.Ordinal))
                    return;
                _Color = value;
                OnPropertyChanged("Color");
            }
        }

        /// <summary>
        /// 限制购买次数
        /// </summary>
        [JsonProperty]
        public int? limit
        {
            get { return _limit; }
            set
            {
                // Null means no value was stored. This class does not enforce the limit against
                // any purchase count.
                if (_limit == value)
                    return;
                _limit = value;
                OnPropertyChanged("limit");
            }
        }

        /// <summary>
        /// 限制购买数量
        /// </summary>
        [JsonProperty]
        public int? limitQty
        {
            get { return _limitQty; }
            set
            {
                if (_limitQty == value)
                    return;
                _limitQty = value;
                OnPropertyChanged("limitQty");
            }
        }

        /// <summary>
        /// A 128-character string with no Navigate attribute, so it is stored as plain text and not
        /// resolved to a parent product.
        /// </summary>
        [JsonProperty]
        [Column(StringLength = 128)]
        public string Parent
        {
            get { return _Parent; }
            set
            {
                if (string.Equals(_Parent, value, System.StringComparison.Ordinal))
                    return;
                _Parent = value;
                OnPropertyChanged("Parent");
            }
        }

        [JsonProperty]
        public float? Step
        {
            get
            {
                // Returns the raw field, so Step reads 1 on a new object but null after null is
                // assigned.
                return this._Step;
            }
            set
            {
                if (_Step == value)
                    return;
                _Step = value;
                OnPropertyChanged("Step");
            }
        }

        [JsonProperty]
        public int? Option2
        {
            get
            {
                // Option2 to Option8 all return their raw fields and start as null.
                return this._Option2;
            }
            set
            {
                if (this._Option2 == value)
                    return;
                this._Option2 = value;
                OnPropertyChanged("Option2");
            }
        }

        [JsonProperty]
        public int? Option3
        {
            get
            {
                return this._Option3;
            }
            set
            {
                if (this._Option3 == value)
                    return;
                this._Option3 = value;
                OnPropertyChanged("Option3");
            }
        }

        [JsonProperty]
        public int? Option4
        {
            get
            {
                return this._Option4;
            }
            set
            {
                if (this._Option4 == value)
                    return;
                this._Option4 = value;
                OnPropertyChanged("Option4");
            }
        }

        [JsonProperty]
        public int? Option5
        {
            get
            {
                return this._Option5;
            }
            set
            {
                if (this._Option5 == value)
                    return;
                this._Option5 = value;
                OnPropertyChanged("Option5");
            }
        }

        [JsonProperty]
        public int? Option6
        {
            get
            {
                return this._Option6;
            }
            set
            {
                if (this._Option6 == value)
                    return;
                this._Option6 = value;
                OnPropertyChanged("Option6");
            }
        }

        [JsonProperty]
        public int? Option7
        {
            get
            {
                return this._Option7;
            }
            set
            {
                if (this._Option7 == value)
                    return;
                this._Option7 = value;
                OnPropertyChanged("Option7");
            }
        }

        [JsonProperty]
        public int? Option8
        {
            get
            {
                return this._Option8;
            }
            set
            {
                if (this._Option8 == value)
                    return;
                this._Option8 = value;
                OnPropertyChanged("Option8");
            }
        }

        /// <summary>
        /// No Column attribute, so FreeSql's default string length applies.
        /// </summary>
        [JsonProperty]
        public string OptionS1
        {
            get { return _OptionS1; }
            set
            {
                if (string.Equals(_OptionS1, value, System.StringComparison.Ordinal))
                    return;
                _OptionS1 = value;
                OnPropertyChanged("OptionS1");
            }
        }

        /// <summary>
        /// APP多规格，每个规格用逗号分隔
        /// </summary>
        [DisplayName("APP多规格(逗号分隔)")]
        [JsonProperty]
        public string OptionS2
        {
            get { return _OptionS2; }
            set
            {
                // The whole string is stored as given. This setter neither splits nor checks the
                // comma-separated entries.
                if (string.Equals(_OptionS2, value, System.StringComparison.Ordinal))
                    return;
                _OptionS2 = value;
                OnPropertyChanged("OptionS2");
            }
        }


        #endregion

        #region Navigation Properties

        /// <summary>
        /// Holds the category object that FreeSql loads for this product. It is separate from
        /// _CategoryID, so assigning one here does not update the other.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private CategoriesNameOnly _Categories;
        /// <summary>
        /// One of the fields left visible to the debugger, whose getter reports null as 0.
        /// </summary>
        private decimal? unitPriceTaxExcluded;
        /// <summary>
        /// A mapped decimal(19,4) column even though it sits with the navigation members. It is not
        /// derived from UnitPrice and Tax here. For example, with UnitPrice 121 and Tax 0.21 it
        /// still reads 0 until a value is assigned.
        /// </summary>
        [JsonProperty]
        [Column(DbType = "decimal(19,4)")]
        public decimal? UnitPriceTaxExcluded
        {
            // Null reads as 0, so JSON and callers cannot tell "not set" from a real zero.
            get { return this.unitPriceTaxExcluded ?? 0; }
            set
            {
                if (this.unitPriceTaxExcluded == value)
                    return;
                this.unitPriceTaxExcluded = value;
                OnPropertyChanged("UnitPriceTaxExcluded");
            }
        }

        /// <summary>
        /// FreeSql resolves this navigation through this product's CategoryID. Lacking
        /// JsonProperty, it is skipped by the opt-in serializer, so JSON carries CategoryID but not
        /// the category object.
        /// </summary>
        [Navigate(nameof(CategoryID))]
        public virtual CategoriesNameOnly Categories
        {
            get => _Categories;
            set
            {
                // Static Equals treats two nulls as equal and otherwise asks the stored object's
                // Equals, which decides whether a newly loaded category counts as a change.
                if (Equals(_Categories, value))
                    return;
                _Categories = value;
                OnPropertyChanged("Categories");
            }
        }
        #endregion
    }
}
