/*
 * Defines an order placed from the app and its lines as bindable rows that can be serialized to
 * JSON. Each property writes one of the backing fields declared at the end of the class through
 * SetProperty, which raises PropertyChanged under the property's own name only when the value
 * changes. The class opts in to JSON, so only members marked JsonProperty are serialized, and here
 * every property is marked, including the line list. The lines are reached through
 * AppOrderDetailss, which matches ResAppOrderDetails rows on their OrderID.
 */
using System;
using System.Collections.Generic;
using DORVOLIO.Models.Dto;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;

namespace DORVOLIO.Models.Restaurant;

/// <summary>
/// An order placed from the app, kept apart from Orders until the restaurant takes it; the program
/// creates its table (CodeFirst).
/// </summary>
[JsonObject(MemberSerialization.OptIn)]
public class ResAppOrders : DataTableBase
{
    /// <summary>
    /// Primary key with no identity setting, so the caller has to assign OrderID before the row is
    /// inserted.
    /// </summary>
    [JsonProperty, Column(IsPrimary = true)]
    public int OrderID { get => orderID; set => SetProperty(ref orderID, value); }

    [JsonProperty, Column(StringLength = 255)]
    public string CustomerID { get => customerID; set => SetProperty(ref customerID, value); }

    [JsonProperty, Column(StringLength = 255)]
    public string ShipCustomerID { get => shipCustomerID; set => SetProperty(ref shipCustomerID, value); }

    [JsonProperty, Column(StringLength = 255)]
    public string ShipType { get => shipType; set => SetProperty(ref shipType, value); }

    /// <summary>
    /// Nullable, so null means no status has been set yet; unlike ResOrders.Status, no MapType is
    /// given here.
    /// </summary>
    [JsonProperty]
    public OrderStatus? Status { get => status; set => SetProperty(ref status, value); }

    [JsonProperty]
    public float? Discount { get => discount; set => SetProperty(ref discount, value); }

    /// <summary>
    /// decimal(19,4) holds at most four decimal places and fifteen digits before the point; the
    /// payment amounts below use the same type.
    /// </summary>
    [JsonProperty, Column(DbType = "decimal(19,4)")]
    public decimal? SubTotal { get => subTotal; set => SetProperty(ref subTotal, value); }

    [JsonProperty, Column(StringLength = 50)]
    public string PayMode { get => payMode; set => SetProperty(ref payMode, value); }

    [JsonProperty, Column(DbType = "decimal(19,4)")]
    public decimal? Cash { get => cash; set => SetProperty(ref cash, value); }

    [JsonProperty, Column(DbType = "decimal(19,4)")]
    public decimal? VISA { get => visa; set => SetProperty(ref visa, value); }

    [JsonProperty, Column(DbType = "decimal(19,4)")]
    public decimal? PayOthers { get => payOthers; set => SetProperty(ref payOthers, value); }

    [JsonProperty, Column(DbType = "decimal(19,4)")]
    public decimal? Vouchers { get => vouchers; set => SetProperty(ref vouchers, value); }

    [JsonProperty]
    public bool? TaxInclude { get => taxInclude; set => SetProperty(ref taxInclude, value); }

    [JsonProperty]
    public DateTime? OrderDate { get => orderDate; set => SetProperty(ref orderDate, value); }

    [JsonProperty]
    public DateTime? RequiredDate { get => requiredDate; set => SetProperty(ref requiredDate, value); }

    /// <summary>
    /// StringLength -1 lifts the length limit, so a long remark is not held to the 255 characters
    /// of the other text columns.
    /// </summary>
    [JsonProperty, Column(StringLength = -1)]
    public string Remark { get => remark; set => SetProperty(ref remark, value); }

    /// <summary>Who ordered, as the app describes the client.</summary>
    [JsonProperty, Column(StringLength = 255)]
    public string ClientInfo { get => clientInfo; set => SetProperty(ref clientInfo, value); }

    [JsonProperty, Column(StringLength = 255)]
    public string FingerCode { get => fingerCode; set => SetProperty(ref fingerCode, value); }

    /// <summary>
    /// Navigate loads the ResAppOrderDetails rows whose OrderID equals this order's OrderID.
    /// SetProperty compares lists by reference, so assigning the same list instance raises no
    /// notification even if its contents changed.
    /// </summary>
    [JsonProperty, Navigate(nameof(ResAppOrderDetails.OrderID))]
    public List<ResAppOrderDetails> AppOrderDetailss { get => appOrderDetailss; set => SetProperty(ref appOrderDetailss, value); }

    /// <summary>
    /// Backing fields for the properties above; writing them directly skips the change
    /// notification.
    /// </summary>
    int orderID;
    string customerID, shipCustomerID, shipType, payMode, remark, clientInfo, fingerCode;
    OrderStatus? status;
    float? discount;
    decimal? subTotal, cash, visa, payOthers, vouchers;
    bool? taxInclude;
    DateTime? orderDate, requiredDate;
    List<ResAppOrderDetails> appOrderDetailss;
}

/// <summary>A line of an app order; the same columns as [Order Details], in its own table.</summary>
[Table(Name = nameof(ResAppOrderDetails))]
[JsonObject(MemberSerialization.OptIn)]
public class ResAppOrderDetails : ResOrderDetails
{
}
