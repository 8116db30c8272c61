/*
 * Maps the Orders table for reading and writing orders. It is split into a small base class that
 * holds only the invoice number and the full order that extends it. ResOrders inherits FacturaID,
 * so a full row carries it, while ResOrdersLite can be used alone when only that field is needed.
 * Every property writes its backing field through SetProperty, which notifies listeners only on a
 * real change. Customers is the one member of ResOrders without JsonProperty, so it is the only
 * one left out of serialized output.
 */
using System;
using DORVOLIO.Models.Dto;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;

namespace DORVOLIO.Models.Restaurant;

/// <summary>
/// The invoice number of an order (Orders.FacturaID), the part that the ticket printing needs.
/// </summary>
[JsonObject(MemberSerialization.OptIn)]
public class ResOrdersLite : DataTableBase
{
    /// <summary>
    /// Nullable, so an order with no invoice number yet reads as null rather than 0.
    /// </summary>
    [JsonProperty]
    public int? FacturaID { get => facturaID; set => SetProperty(ref facturaID, value); }
    int? facturaID;
}

/// <summary>
/// An order: one open table or a paid ticket (table Orders). OrderID is not an identity: the program
/// takes the largest OrderID plus one.
/// </summary>
[Table(Name = "Orders", DisableSyncStructure = true)]
[JsonObject(MemberSerialization.OptIn)]
public class ResOrders : ResOrdersLite
{
    /// <summary>
    /// Primary key with no identity setting, so OrderID has to be assigned before the row is
    /// inserted.
    /// </summary>
    [JsonProperty, Column(IsPrimary = true)]
    public int OrderID { get => orderID; set => SetProperty(ref orderID, value); }

    /// <summary>The table or customer (Customers.CustomerID).</summary>
    [JsonProperty, Column(StringLength = 255)]
    public string CustomerID { get => customerID; set => SetProperty(ref customerID, value); }

    /// <summary>
    /// Filled by navigation, matching CustomerID to ResCustomersLite.CustomerID. Without
    /// JsonProperty it is never written to JSON, and CustomerName stays a separate stored copy.
    /// </summary>
    [Navigate(nameof(CustomerID))]
    public ResCustomersLite Customers { get => customers; set => SetProperty(ref customers, value); }

    [JsonProperty, Column(StringLength = 255)]
    public string CustomerName { get => customerName; set => SetProperty(ref customerName, value); }

    [JsonProperty]
    public int? AlbaranID { get => albaranID; set => SetProperty(ref albaranID, value); }

    /// <summary>Number of diners.</summary>
    [JsonProperty]
    public int? Body { get => body; set => SetProperty(ref body, value); }

    /// <summary>Discount of the whole order in percent.</summary>
    [JsonProperty]
    public float? Discount { get => discount; set => SetProperty(ref discount, value); }

    /// <summary>
    /// MapType string stores the enum as its member name in a text column of up to 50 characters,
    /// not as a number; null leaves the column empty.
    /// </summary>
    [JsonProperty, Column(MapType = typeof(string), StringLength = 50)]
    public OrderStatus? Status { get => status; set => SetProperty(ref status, value); }

    /// <summary>
    /// A second status column, typed and stored in the same way as Status. The two have separate
    /// backing fields, so setting one never changes the other.
    /// </summary>
    [JsonProperty, Column(MapType = typeof(string), StringLength = 50)]
    public OrderStatus? OrderStatus { get => orderStatus; set => SetProperty(ref orderStatus, value); }

    /// <summary>
    /// Nullable count, so null (never recorded) and 0 are different values.
    /// </summary>
    [JsonProperty]
    public int? PrintTimes { get => printTimes; set => SetProperty(ref printTimes, value); }

    [JsonProperty]
    public DateTime? OrderDate { get => orderDate; set => SetProperty(ref orderDate, value); }

    [JsonProperty]
    public DateTime? RequiredDate { get => requiredDate; set => SetProperty(ref requiredDate, value); }

    [JsonProperty]
    public bool? TaxInclude { get => taxInclude; set => SetProperty(ref taxInclude, value); }

    /// <summary>
    /// SubTotal and HisTotal use decimal(19,4), the same scale as the payment amounts below, so
    /// four decimal places survive a round trip through the database.
    /// </summary>
    [JsonProperty, Column(DbType = "decimal(19,4)")]
    public decimal? SubTotal { get => subTotal; set => SetProperty(ref subTotal, value); }

    [JsonProperty, Column(DbType = "decimal(19,4)")]
    public decimal? HisTotal { get => hisTotal; set => SetProperty(ref hisTotal, value); }

    /// <summary>
    /// PayMode and PaymentType are both free text of up to 50 characters; nothing here ties them to
    /// the PayMode enum.
    /// </summary>
    [JsonProperty, Column(StringLength = 50)]
    public string PayMode { get => payMode; set => SetProperty(ref payMode, value); }

    [JsonProperty, Column(StringLength = 50)]
    public string PaymentType { get => paymentType; set => SetProperty(ref paymentType, value); }

    /// <summary>
    /// Cash, VISA, PayOthers and Vouchers are separate nullable amounts; this class does not check
    /// that they add up to SubTotal.
    /// </summary>
    [JsonProperty, Column(DbType = "decimal(19,4)")]
    public decimal? Cash { get => cash; set => SetProperty(ref cash, value); }

    [JsonProperty, Column(DbType = "decimal(19,4)")]
    public decimal? VISA { get => visa; set => SetProperty(ref visa, value); }

    [JsonProperty, Column(DbType = "decimal(19,4)")]
    public decimal? PayOthers { get => payOthers; set => SetProperty(ref payOthers, value); }

    [JsonProperty, Column(DbType = "decimal(19,4)")]
    public decimal? Vouchers { get => vouchers; set => SetProperty(ref vouchers, value); }

    /// <summary>The invoice's customer as the invoice panel saves it, "name:NIF:address:postcode:phone:city".</summary>
    [JsonProperty, Column(StringLength = 150)]
    public string txtInvoice { get => _txtInvoice; set => SetProperty(ref _txtInvoice, value); }

    /// <summary>
    /// StringLength -1 lifts the length limit, so long remarks are kept whole.
    /// </summary>
    [JsonProperty, Column(StringLength = -1)]
    public string Remark { get => remark; set => SetProperty(ref remark, value); }

    [JsonProperty, Column(StringLength = 255)]
    public string ShipCity { get => shipCity; set => SetProperty(ref shipCity, value); }

    [JsonProperty, Column(StringLength = 255)]
    public string ShipCustomerID { get => shipCustomerID; set => SetProperty(ref shipCustomerID, value); }

    [JsonProperty, Column(StringLength = 255)]
    public string ShipType { get => shipType; set => SetProperty(ref shipType, value); }

    [JsonProperty, Column(StringLength = 100)]
    public string InvoiceLabel { get => invoiceLabel; set => SetProperty(ref invoiceLabel, value); }

    [JsonProperty, Column(StringLength = 450)]
    public string EInvoiceUUID { get => eInvoiceUUID; set => SetProperty(ref eInvoiceUUID, value); }

    [JsonProperty, Column(StringLength = 450)]
    public string EInvoiceNote { get => eInvoiceNote; set => SetProperty(ref eInvoiceNote, value); }

    [JsonProperty, Column(StringLength = 100)]
    public string EInvoiceNumber { get => eInvoiceNumber; set => SetProperty(ref eInvoiceNumber, value); }

    /// <summary>Mentions printed on the e-invoice.</summary>
    [JsonProperty, Column(StringLength = -1)]
    public string Mentions { get => mentions; set => SetProperty(ref mentions, value); }

    [JsonProperty, Column(StringLength = 50)]
    public string InvoiceLang { get => invoiceLang; set => SetProperty(ref invoiceLang, value); }

    [JsonProperty, Column(StringLength = 50)]
    public string PrintLang { get => printLang; set => SetProperty(ref printLang, value); }

    [JsonProperty, Column(StringLength = 500)]
    public string InvoiceFilePath { get => invoiceFilePath; set => SetProperty(ref invoiceFilePath, value); }

    [JsonProperty, Column(StringLength = 500)]
    public string InvoiceTempFilePath { get => invoiceTempFilePath; set => SetProperty(ref invoiceTempFilePath, value); }

    /// <summary>
    /// Backing fields for the properties above; writing them directly skips the change
    /// notification.
    /// </summary>
    int orderID;
    string customerID, customerName, payMode, paymentType, _txtInvoice, remark, shipCity, shipCustomerID, shipType, invoiceLabel;
    string eInvoiceUUID, eInvoiceNote, eInvoiceNumber, mentions, invoiceLang, printLang, invoiceFilePath, invoiceTempFilePath;
    ResCustomersLite customers;
    int? albaranID, body, printTimes;
    float? discount;
    /// <summary>
    /// status and orderStatus back the two OrderStatus columns separately.
    /// </summary>
    OrderStatus? status, orderStatus;
    DateTime? orderDate, requiredDate;
    bool? taxInclude;
    decimal? subTotal, hisTotal, cash, visa, payOthers, vouchers;
}
