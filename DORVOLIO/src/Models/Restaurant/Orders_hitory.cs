/*
 * Defines two serializable, FreeSql-mapped records for archived restaurant orders: an order header
 * (date, table or customer, payment split, invoice and e-invoice fields) and its detail lines. The
 * header's OrderDetail list links to detail rows whose OrderID matches the header's primary key.
 * Every property setter goes through SetProperty, so edits raise change notifications for bound
 * UI. In each detail line, TaxTotal, BaseTotal and Total are computed on read from Quantity,
 * UnitPrice, Tax and Discount. The setters of those inputs also raise notifications for the
 * computed totals, so displayed totals refresh.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using Newtonsoft.Json;
using FreeSql.DataAnnotations;
using DORVOLIO.Models.Dto;
using BootstrapBlazor.Components;
using DORVOLIO.TicketBAI.Modelo;
using DORVOLIO.TicketBAI;

namespace DORVOLIO.Models.Restaurant;

/// <summary>
/// With opt-in serialization, only members marked JsonProperty reach JSON, so a new property needs
/// that attribute to be serialized.
/// </summary>
[JsonObject(MemberSerialization.OptIn)]
public class Orders_hitory :DataTableBase
{
    [AutoGenerateColumn(FormatString ="yyyy-MM-dd")]
    [JsonProperty]
    [DisplayName("日期")]
    public DateTime? OrderDate
    {
        set => SetProperty(ref _OrderDate, value);
        get => _OrderDate;
    }

    private DateTime? _OrderDate;


    /// <summary>
    /// This is the primary key and the column the OrderDetail navigation joins on. The grid sorts
    /// it descending by default and keeps it read-only when adding and editing.
    /// </summary>
    [AutoGenerateColumn(IsReadonlyWhenAdd = true, IsReadonlyWhenEdit = true, Order = 1,DefaultSort =true,DefaultSortOrder =SortOrder.Desc)]
    [JsonProperty]
    [Column(IsPrimary = true)]
    [DisplayName("流水号")]
    public   int OrderID
    {
        set => SetProperty(ref _OrderID, value);
        get => _OrderID;
    }

    private  int _OrderID;


    [AutoGenerateColumn(Visible = false)]
    [DisplayName("台号/客户")]
    [JsonProperty]
    public string CustomerID
    {
        set => SetProperty(ref _CustomerID, value);
        get => _CustomerID;
    }

    private string _CustomerID;

    /// <summary>The table's name, as the day's order (Orders.ShipCity) had it.</summary>
    [AutoGenerateColumn(Visible = false)]
    [JsonProperty]
    [Column(StringLength = 255)]
    public string ShipCity
    {
        set => SetProperty(ref _ShipCity, value);
        get => _ShipCity;
    }

    private string _ShipCity;
     
    [DisplayName("发票")]
    [JsonProperty]
    public int? FacturaID
    {
        set => SetProperty(ref _FacturaID, value);
        get => _FacturaID;
    }

    private int? _FacturaID;

    [AutoGenerateColumn(FormatString = "N2", Align = Alignment.Right)]
    [JsonProperty]
    [Column(DbType = "decimal(19,4)")]
    [DisplayName("合计")]
    public decimal? SubTotal
    {
        set => SetProperty(ref _SubTotal, value);
        get => _SubTotal;
    }

    private decimal? _SubTotal;

    [AutoGenerateColumn(Visible =false)]
    [DisplayName("付款方式")]
    [JsonProperty]
    [Column(StringLength = 50)]
    public string PayMode
    {
        set => SetProperty(ref _PayMode, value);
        get => _PayMode;
    }

    private string _PayMode ;
     
    [AutoGenerateColumn(FormatString = "N2", Align = Alignment.Right, ShownWithBreakPoint = BreakPoint.ExtraLarge)]
    [DisplayName("现金")]
    [JsonProperty]
    [Column(DbType = "decimal(19,4)")]
    public decimal? Cash
    {
        set => SetProperty(ref _Cash, value);
        get => _Cash;
    }

    private decimal? _Cash;  

    [AutoGenerateColumn(FormatString = "N2", Align = Alignment.Right, ShownWithBreakPoint = BreakPoint.ExtraLarge)]
    [DisplayName("VISA")]
    [JsonProperty]
    [Column(DbType = "decimal(19,4)")]
    public decimal? VISA
    {
        set => SetProperty(ref _VISA, value);
        get => _VISA;
    }

    private decimal? _VISA;

    [AutoGenerateColumn(FormatString = "N2", Align = Alignment.Right, ShownWithBreakPoint = BreakPoint.ExtraLarge)]
    [DisplayName("代金券")]
    [JsonProperty]
    public decimal? Vouchers
    {
        set => SetProperty(ref _Vouchers, value);
        get => _Vouchers;
    }

    private decimal? _Vouchers;

    [AutoGenerateColumn(FormatString = "N2", Align = Alignment.Right, ShownWithBreakPoint = BreakPoint.ExtraLarge)]
    [DisplayName("其他")]
    [JsonProperty]
    [Column(DbType = "decimal(19,4)")]
    public decimal? PayOthers
    {
        set => SetProperty(ref _PayOthers, value);
        get => _PayOthers;
    }

    private decimal? _PayOthers;

    [AutoGenerateColumn(Visible =false)]
    [Column(StringLength = 150)]
    [JsonProperty]
    [DisplayName("发票抬头")]
    public string txtInvoice
    {
        set => SetProperty(ref _txtInvoice, value);
        get => _txtInvoice;

    }

    private string _txtInvoice;

    [AutoGenerateColumn(Visible = false)]
    [JsonProperty]
    [DisplayName("人数")]
    public int? Body
    {
        set => SetProperty(ref _Body, value);
        get => _Body;
    }

    private int? _Body;

    [AutoGenerateColumn(Visible = false, FormatString = "HH:mm:ss")]
    [JsonProperty]
    [DisplayName("单据时间")]
    public DateTime? OrderTime
    {
        set => SetProperty(ref _OrderTime, value);
        get => _OrderTime;
    }

    private DateTime? _OrderTime;



   
    [AutoGenerateColumn(Visible = false, FormatString = "HH:mm:ss")]
    [JsonProperty]
    [DisplayName("单据时间")]
    public DateTime? RequiredDate
    {
        set => SetProperty(ref _RequiredDate, value);
        get => _RequiredDate;
    }

    private DateTime? _RequiredDate;


    [AutoGenerateColumn(Visible = false, FormatString = "HH:mm:ss")]
    [JsonProperty]
    [DisplayName("送餐时间")]
    public DateTime? ShippedDate
    {
        set => SetProperty(ref _ShippedDate, value);
        get => _ShippedDate;

    }

    private DateTime? _ShippedDate;


    /// <summary>
    /// In FreeSql, a string length of -1 maps the column to an unbounded text type instead of a
    /// sized varchar.
    /// </summary>
    [DisplayName("备注")]
    [JsonProperty]
    [Column(StringLength = -1)]
    public string Remark
    {
        set => SetProperty(ref _Remark, value);
        get => _Remark;
    }

    private string _Remark;
    /// <summary>
    /// Not stored in the database and not shown in the grid, but still written to and read from
    /// JSON.
    /// </summary>
    [AutoGenerateColumn(Ignore = true)]
    [JsonProperty]
    [Column(IsIgnore = true)]
    public string ibnumber
    {
        set => SetProperty(ref _ibnumber, value);    
        get => _ibnumber;
    }


    private string _ibnumber = null;

    [AutoGenerateColumn(Visible = false)]
    [JsonProperty]
    [Column(StringLength = 450)]
    [DisplayName("电子发票UUID")]
    public string EInvoiceUUID
    {
        set => SetProperty(ref _EInvoiceUUID, value);
        get => _EInvoiceUUID;
        
    }

    private string _EInvoiceUUID;


    [AutoGenerateColumn(Visible = false)]
    [JsonProperty]
    [Column(StringLength = 450)]
    [DisplayName("电子发票Note")]
    public string EInvoiceNote
    {
        set => SetProperty(ref _EInvoiceNote, value);
        get => _EInvoiceNote;

    }

    private string _EInvoiceNote;

    [AutoGenerateColumn(Visible = false)]
    [JsonProperty]
    [Column(StringLength = 100)]
    [DisplayName("电子发票号码")]
    public string EInvoiceNumber
    {
        set => SetProperty(ref _EInvoiceNumber, value);
        get => _EInvoiceNumber;

    }

    private string _EInvoiceNumber;

    /// <summary>
    /// One-to-many navigation: FreeSql fills this with the Orders_hitory_Details rows whose OrderID
    /// equals this order's OrderID. It stays null unless the query loads the navigation.
    /// </summary>
    [AutoGenerateColumn(Ignore = true)]
    [Navigate("OrderID")]
    [JsonProperty]
    public virtual List<Orders_hitory_Details> OrderDetail
    {
        set => SetProperty(ref _OrderDetail, value);
        get => _OrderDetail;
    }

    private List<Orders_hitory_Details> _OrderDetail;

    
}




/// <summary>
/// One archived order line. UnitPrice already includes tax, and the three totals are derived from
/// it on read rather than loaded from the database.
/// </summary>
[JsonObject(MemberSerialization.OptIn)]
public class Orders_hitory_Details : DataTableBase
{
    [AutoGenerateColumn(Visible = false)]
    [JsonProperty]
    public int? OrderID
    {
        set => SetProperty(ref _OrderID, value);
        get => _OrderID;
    }

    private int? _OrderID;

    
    [Column(StringLength = 128)]
    [JsonProperty]
    [DisplayName("编号")]
    public string UserCode
    {
        // PhotoUrl is built from UserCode, so changing the code also signals that the photo path
        // changed.
        set
        {
            SetProperty(ref _UserCode, value);
            OnPropertyChanged(nameof(PhotoUrl));
        }
        get => _UserCode;
    }

    private string _UserCode;


    [Column(StringLength = 128)]
    [JsonProperty]
    [DisplayName("菜品")]
    public string ProductName
    {
        set => SetProperty(ref _ProductName, value);
        get => _ProductName;
    }

    private string _ProductName;

    [JsonProperty]
    [DisplayName("数量")]
    public int  Quantity
    {
        // Quantity feeds all three computed totals, so each of them is re-notified after the value
        // is stored.
        set
        {
            SetProperty(ref _Quantity, value);
            OnPropertyChanged(nameof(TaxTotal));
            OnPropertyChanged(nameof(BaseTotal));
            OnPropertyChanged(nameof(Total));
        }
        get => _Quantity;
    }

    private int _Quantity;

    [AutoGenerateColumn(FormatString = "N2", Align = Alignment.Right)]
    [JsonProperty]
    [DisplayName("折扣")]
    public float  Discount
    {
        set
        {
            SetProperty(ref _Discount, value);
            OnPropertyChanged(nameof(TaxTotal));
            OnPropertyChanged(nameof(BaseTotal));
            OnPropertyChanged(nameof(Total));
        }
        get => _Discount;
    }

    private float  _Discount;


    [AutoGenerateColumn(FormatString = "N2", Align = Alignment.Right)]
    [JsonProperty]
    [Column(DbType = "decimal(19,4)")]
    [DisplayName("单价")]
    public decimal UnitPrice
    {
        set
        {
            SetProperty(ref _UnitPrice, value);
            OnPropertyChanged(nameof(TaxTotal));
            OnPropertyChanged(nameof(BaseTotal));
            OnPropertyChanged(nameof(Total));
        }
        get => _UnitPrice;
    }
     



    private decimal _UnitPrice;

    [AutoGenerateColumn(FormatString = "N2", Align = Alignment.Right)]
    [JsonProperty]
    [DisplayName("税%")]
    public float? Tax
    {
        // Only TaxTotal and BaseTotal depend on Tax. Total uses the tax-inclusive price directly,
        // so it is not re-notified here.
        set
        {
            SetProperty(ref _Tax, value);
            OnPropertyChanged(nameof(TaxTotal));
            OnPropertyChanged(nameof(BaseTotal));
        }
        get => _Tax;
    }

    /// <summary>
    /// New lines start at a 10% rate. The totals also fall back to 0.1 when Tax is set to null.
    /// </summary>
    private float? _Tax = 0.1f;

    [AutoGenerateColumn(FormatString = "N2", Align = Alignment.Right)]
    [JsonProperty]
    [Column(IsIgnore =true)]
    [DisplayName("税额")]
    public decimal TaxTotal {
        set => SetProperty(ref _TaxTotal, value);
        // The tax share is taken out of the tax-inclusive price as rate/(1+rate), then reduced by
        // Discount as a percentage out of 100. For example, with Quantity 2, UnitPrice 11, Tax 0.1
        // and Discount 0, the result is 2 × 11 × 0.1/1.1 = 2. With Discount 10, it is 2 × 0.9 =
        // 1.8. The getter ignores _TaxTotal and the value assigned through the setter.
        get => (decimal)Quantity * (UnitPrice * Convert.ToDecimal((Tax ?? 0.1) / (1 + (Tax ?? 0.1)))) * (new decimal(100) - Convert.ToDecimal(Discount)) / new decimal(100);
    }

    private decimal _TaxTotal;

    [AutoGenerateColumn(FormatString = "N2", Align = Alignment.Right)]
    [JsonProperty]
    [Column(IsIgnore = true)]
    [DisplayName("不含税")]
    public decimal BaseTotal
    {
        set => SetProperty(ref _BaseTotal, value);
        // Gives the net amount as price/(1+rate) with the same discount factor. With the example
        // above, 2 × 11/1.1 = 20, so BaseTotal plus TaxTotal equals Total (20 + 2 = 22) apart from
        // rounding.
        get => (decimal)Quantity * (UnitPrice * Convert.ToDecimal(1d / (1d + (Tax ?? 0.1)))) * (new decimal(100) - Convert.ToDecimal(Discount)) / new decimal(100);
    }

    private decimal _BaseTotal;

    [AutoGenerateColumn(FormatString = "N2", Align = Alignment.Right)]
    [JsonProperty]
    [Column(IsIgnore = true)]
    [DisplayName("合计")]
    public decimal Total
    {
        set => SetProperty(ref _Total, value);

        // The gross line amount after the percentage discount. For example, 2 × 11 × (100 − 0)/100
        // = 22, and with Discount 10 it becomes 19.8.
        get => (decimal)Quantity * UnitPrice * (new decimal(100) - Convert.ToDecimal(Discount)) / new decimal(100);
    }

    private decimal _Total;

    [AutoGenerateColumn(IsReadonlyWhenAdd = true, IsReadonlyWhenEdit = true, Order = 2)]
    [JsonProperty]
    [DisplayName("图片")]
    [Column(IsIgnore = true)]
    public string PhotoUrl
    {
        // Nothing is stored. The setter only raises a notification when the assigned value differs
        // from the computed path, so it cannot change what the getter returns.
        set
        {
            if (string.Equals(PhotoUrl, value, StringComparison.Ordinal)) return;
            OnPropertyChanged(nameof(PhotoUrl));
        }
        // The path is always "Product/" plus UserCode plus ".jpg". For example, UserCode "A12"
        // gives "Product/A12.jpg", and a null code gives "Product/.jpg".
        get => "Product/" + $"{UserCode}.jpg";
    }
    
}
