/*
 * Holds one row of an order report for a BootstrapBlazor data table, mapped to storage through
 * FreeSql attributes and serialised with Newtonsoft.Json. Each stored property keeps a private
 * backing field, and its setter calls OnPropertyChanged only when the new value differs. Several
 * read-only strings are computed from other properties, so the setters of their inputs also
 * announce the computed names. OrderDate, SubTotal and HisTotal feed the two date strings,
 * RequiredDate feeds OrderDateStrFull, TicketCount feeds TicketCountStr, and InvoiceLabel and
 * FacturaID feed FacturaIDStr.
 */
using System;
using System.ComponentModel;
using DORVOLIO.Models.Dto;
using DORVOLIO.Models.Restaurant;
using BootstrapBlazor.Components;
using Newtonsoft.Json;

namespace DORVOLIO.Models.Dto;

/// <summary>
/// Lets the table generate searchable, filterable and sortable columns from the properties below;
/// each AutoGenerateColumn attribute then adjusts its own column.
/// </summary>
[AutoGenerateClass(Searchable = true, Filterable = true, Sortable = true, ShowTips = true)]
public class ResReport : DataTableBase
{
  /// <summary>
  /// Primary key of the mapped row; the setter compares by value, so assigning the same number
  /// again raises no notification.
  /// </summary>
  [DisplayName("订单号")]
  [Newtonsoft.Json.JsonProperty]
  [FreeSql.DataAnnotations.Column(IsPrimary = true)]
  public int OrderID
  {
    get { return _OrderID; }
    set
    {
      if (_OrderID != value)
      {
        _OrderID = value;
        OnPropertyChanged("OrderID");
      }
    }
  }
  private int _OrderID;

  [AutoGenerateColumn(Visible = false)]
  [DisplayName("日期")]
  [JsonProperty]
  public DateTime? OrderDate
  {
    get { return _OrderDate; }
    set
    {
      // object.Equals treats two nulls as equal and compares set dates by value, so only a real
      // change notifies.
      if (!object.Equals(_OrderDate, value))
      {
        _OrderDate = value;
        // Both date strings read OrderDate, so without these calls listeners would keep showing
        // the old text.
        OnPropertyChanged("OrderDateStr");
        OnPropertyChanged("OrderDateStrES");
        OnPropertyChanged("OrderDate");
      }
    }
  }
  private DateTime? _OrderDate;

  [AutoGenerateColumn(Visible = false)]
  [DisplayName("日期")]
  [JsonProperty]
  public DateTime? RequiredDate
  {
    get { return _RequiredDate; }
    set
    {
      if (!object.Equals(_RequiredDate, value))
      {
        _RequiredDate = value;
        // Only OrderDateStrFull reads RequiredDate, so it is the one derived name announced here.
        OnPropertyChanged("OrderDateStrFull");
        OnPropertyChanged("RequiredDate");
      }
    }
  }
  private DateTime? _RequiredDate;

  [DisplayName("日期")]
  [JsonProperty]
  public string OrderDateStr => (!OrderDate.HasValue ? "" : OrderDate.Value.ToString("yyyy-MM-dd"))
           + (HisTotal > SubTotal ? $" ({HisTotal:N2})" : "");

  [AutoGenerateColumn(Visible = false)]
  [DisplayName("Fecha")]
  [JsonProperty]
  public string OrderDateStrES => (!OrderDate.HasValue ? "" : OrderDate.Value.ToString("dd/MM/yyyy"))
           + (HisTotal > SubTotal ? $" ({HisTotal:N2})" : "");

  [AutoGenerateColumn(Visible = false)]
  [DisplayName("Fecha")]
  [JsonProperty]
  public string OrderDateStrFull => !RequiredDate.HasValue ? "" : RequiredDate.Value.ToString("yyyy-MM-dd HH:mm");
  
  [AutoGenerateColumn(Visible = false)]
  [DisplayName("Ticket")]
  [JsonProperty]
  public string TicketCountStr => this.TicketCount != 0 ? $"Ticket:{this.TicketCount}" : "";

  [AutoGenerateColumn(Visible = false)]
  [DisplayName("Ticket")]
  [JsonProperty]
  public long TicketCount
  {
    get { return _TicketCount; }
    set
    {
      // Plain numeric comparison on the long value; TicketCountStr is announced with it because it
      // is built from this count.
      if (_TicketCount != value)
      {
        _TicketCount = value;
        OnPropertyChanged("TicketCountStr");
        OnPropertyChanged("TicketCount");
      }
    }
  }
  private long _TicketCount;

  [DisplayName("台号")]
  [JsonProperty]
  public string CustomerID
  {
    get { return _CustomerID; }
    set
    {
      // Ordinal comparison means a change of letter case alone counts as a new value and notifies.
      if (!string.Equals(_CustomerID, value, StringComparison.Ordinal))
      {
        _CustomerID = value;
        OnPropertyChanged("CustomerID");
      }
    }
  }
  private string _CustomerID;

  [AutoGenerateColumn(Visible = false)]
  [DisplayName("发票")]
  [JsonProperty]
  [FreeSql.DataAnnotations.Column(StringLength = 100)]
  public string? InvoiceLabel
  {
    get { return _InvoiceLabel; }
    set
    {
      if (!string.Equals(_InvoiceLabel, value, StringComparison.Ordinal))
      {
        _InvoiceLabel = value;
        // A changed label also changes FacturaIDStr, so that name is announced as well.
        OnPropertyChanged("FacturaIDStr");
        OnPropertyChanged("InvoiceLabel");
      }
    }
  }
  private string? _InvoiceLabel;

  [AutoGenerateColumn(Visible = false)]
  [DisplayName("发票号")]
  [JsonProperty]
  public int? FacturaID
  {
    get { return _FacturaID; }
    set
    {
      // Nullable comparison: null to null is no change, while null to any number is a change.
      if (!object.Equals(_FacturaID, value))
      {
        _FacturaID = value;
        OnPropertyChanged("FacturaIDStr");
        OnPropertyChanged("FacturaID");
      }
    }
  }
  private int? _FacturaID;

  [DisplayName("发票")]
  [JsonProperty]
  public string FacturaIDStr => $"{InvoiceLabel ?? ""}{FacturaID}";

  [AutoGenerateColumn(ShownWithBreakPoint = BreakPoint.Large, Align = Alignment.Center)]
  [DisplayName("状态")]
  [JsonProperty]
  [FreeSql.DataAnnotations.Column(StringLength = 50, MapType = typeof(System.String))]
  public OrderStatus? Status
  {
    get { return _Status; }
    set
    {
      if (!object.Equals(_Status, value))
      {
        _Status = value;
        OnPropertyChanged("Status");
      }
    }
  }
  private OrderStatus? _Status;

  [DisplayName("金额")]
  [AutoGenerateColumn(FormatString = "N2", Align = Alignment.Right)]
  [JsonProperty]
  [FreeSql.DataAnnotations.Column(DbType = "decimal(19,4)")]
  public decimal SubTotal
  {
    get { return _SubTotal; }
    set
    {
      // Announces both date strings because their parenthesised suffix depends on SubTotal.
      if (!decimal.Equals(_SubTotal, value))
      {
        _SubTotal = value;
        OnPropertyChanged("OrderDateStr");
        OnPropertyChanged("OrderDateStrES");
        OnPropertyChanged("SubTotal");
      }
    }
  }
  private decimal _SubTotal;

  [DisplayName("历史金额")]
  [AutoGenerateColumn(FormatString = "N2", Align = Alignment.Right, Visible = false)]
  [JsonProperty]
  [FreeSql.DataAnnotations.Column(DbType = "decimal(19,4)")]
  public decimal HisTotal
  {
    get { return _HisTotal; }
    set
    {
      // HisTotal is the other side of the suffix comparison, so the date strings are announced
      // here too.
      if (!decimal.Equals(_HisTotal, value))
      {
        _HisTotal = value;
        OnPropertyChanged("OrderDateStr");
        OnPropertyChanged("OrderDateStrES");
        OnPropertyChanged("HisTotal");
      }
    }
  }
  private decimal _HisTotal;

  [DisplayName("现金")]
  [AutoGenerateColumn(FormatString = "N2", Align = Alignment.Right, ShownWithBreakPoint = BreakPoint.Large)]
  [JsonProperty]
  [FreeSql.DataAnnotations.Column(DbType = "decimal(19,4)")]
  public decimal Cash
  {
    get { return _Cash; }
    set
    {
      if (!decimal.Equals(_Cash, value))
      {
        _Cash = value;
        OnPropertyChanged("Cash");
      }
    }
  }
  private decimal _Cash;

  [AutoGenerateColumn(FormatString = "N2", Align = Alignment.Right, ShownWithBreakPoint = BreakPoint.Large)]
  [JsonProperty]
  [FreeSql.DataAnnotations.Column(DbType = "decimal(19,4)")]
  public decimal VISA
  {
    get { return _VISA; }
    set
    {
      if (!decimal.Equals(_VISA, value))
      {
        _VISA = value;
        OnPropertyChanged("VISA");
      }
    }
  }
  private decimal _VISA;

  [DisplayName("其他")]
  [AutoGenerateColumn(FormatString = "N2", Align = Alignment.Right, ShownWithBreakPoint = BreakPoint.Large)]
  [JsonProperty]
  [FreeSql.DataAnnotations.Column(DbType = "decimal(19,4)")]
  public decimal PayOthers
  {
    get { return _PayOthers; }
    set
    {
      if (!decimal.Equals(_PayOthers, value))
      {
        _PayOthers = value;
        OnPropertyChanged("PayOthers");
      }
    }
  }
  private decimal _PayOthers;

  [DisplayName("饭票")]
  [AutoGenerateColumn(FormatString = "N2", Align = Alignment.Right, ShownWithBreakPoint = BreakPoint.Large)]
  [JsonProperty]
  [FreeSql.DataAnnotations.Column(DbType = "decimal(19,4)")]
  public decimal Vouchers
  {
    get { return _Vouchers; }
    set
    {
      if (!decimal.Equals(_Vouchers, value))
      {
        _Vouchers = value;
        OnPropertyChanged("Vouchers");
      }
    }
  }
  private decimal _Vouchers;

  [AutoGenerateColumn(Visible = false)]
  [JsonProperty]
  public string ShipCity
  {
    get { return _ShipCity; }
    set
    {
      if (!string.Equals(_ShipCity, value, StringComparison.Ordinal))
      {
        _ShipCity = value;
        OnPropertyChanged("ShipCity");
      }
    }
  }
  private string _ShipCity;

  [AutoGenerateColumn(Visible = false)]
  [DisplayName("电子发票UUID")]
  [JsonProperty]
  public string EInvoiceUUID
  {
    get { return _EInvoiceUUID; }
    set
    {
      if (!string.Equals(_EInvoiceUUID, value, StringComparison.Ordinal))
      {
        _EInvoiceUUID = value;
        OnPropertyChanged("EInvoiceUUID");
      }
    }
  }
  private string _EInvoiceUUID;

  [AutoGenerateColumn(Visible = false)]
  [DisplayName("电子发票备注")]
  [JsonProperty]
  public string EInvoiceNote
  {
    get { return _EInvoiceNote; }
    set
    {
      if (!string.Equals(_EInvoiceNote, value, StringComparison.Ordinal))
      {
        _EInvoiceNote = value;
        OnPropertyChanged("EInvoiceNote");
      }
    }
  }
  private string _EInvoiceNote;

  [AutoGenerateColumn(Visible = false)]
  [DisplayName("电子发票")]
  [JsonProperty]
  public string EInvoiceNumber
  {
    get { return _EInvoiceNumber; }
    set
    {
      if (!string.Equals(_EInvoiceNumber, value, StringComparison.Ordinal))
      {
        _EInvoiceNumber = value;
        OnPropertyChanged("EInvoiceNumber");
      }
    }
  }
  private string _EInvoiceNumber;

  [AutoGenerateColumn(Visible = false)]
  [DisplayName("税率")]
  public string IvaDetalles
  {
    get { return _IvaDetalles; }
    set
    {
      if (!string.Equals(_IvaDetalles, value, StringComparison.Ordinal))
      {
        _IvaDetalles = value;
        OnPropertyChanged("IvaDetalles");
      }
    }
  }
  private string _IvaDetalles;


  [AutoGenerateColumn(Visible = false)]
  [JsonProperty]
  [FreeSql.DataAnnotations.Column(StringLength = 150)]
  [DisplayName("发票抬头")]
  public string txtInvoice
  {
    get { return _txtInvoice; }
    set
    {
      if (!string.Equals(_txtInvoice, value, StringComparison.Ordinal))
      {
        _txtInvoice = value;
        OnPropertyChanged("txtInvoice");
      }
    }
  }
  private string _txtInvoice;

  [AutoGenerateColumn(Visible = false)]
  [JsonProperty]
  [FreeSql.DataAnnotations.Column(StringLength = 150)]
  [DisplayName("发票名称")]
  public string InvoiceTitle
  {
    get { return _InvoiceTitle; }
    set
    {
      if (!string.Equals(_InvoiceTitle, value, StringComparison.Ordinal))
      {
        _InvoiceTitle = value;
        OnPropertyChanged("InvoiceTitle");
      }
    }
  }
  private string _InvoiceTitle;
}
