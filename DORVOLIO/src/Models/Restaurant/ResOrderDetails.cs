using DORVOLIO.Models.Dto;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;

namespace DORVOLIO.Models.Restaurant;

/// <summary>
/// A line of an order (table [Order Details]). Prices include tax: Total is the line's price after the
/// line discount, and BaseTotal / TaxTotal split it by the line's Tax rate.
/// </summary>
[Table(Name = "Order Details", DisableSyncStructure = true)]
[JsonObject(MemberSerialization.OptIn)]
public class ResOrderDetails : DataTableBase
{
    [JsonProperty]
    public int? OrderID { get => orderID; set => SetProperty(ref orderID, value); }

    [JsonProperty]
    public int ProductID { get => productID; set => SetProperty(ref productID, value); }

    [JsonProperty, Column(StringLength = 128)]
    public string UserCode { get => userCode; set => SetProperty(ref userCode, value); }

    [JsonProperty, Column(StringLength = 128)]
    public string ProductName { get => productName; set => SetProperty(ref productName, value); }

    [JsonProperty, Column(DbType = "numeric(18,2)")]
    public decimal? Quantity { get => quantity; set => SetProperty(ref quantity, value); }

    [JsonProperty, Column(DbType = "decimal(19,4)")]
    public decimal UnitPrice { get => unitPrice; set => SetProperty(ref unitPrice, value); }

    [JsonProperty, Column(DbType = "decimal(19,4)")]
    public decimal? PriceBase { get => priceBase; set => SetProperty(ref priceBase, value); }

    /// <summary>Discount of the line in percent.</summary>
    [JsonProperty]
    public int? Discount { get => discount; set => SetProperty(ref discount, value); }

    [JsonProperty]
    public float? Tax { get => tax; set => SetProperty(ref tax, value); }

    [JsonProperty, Column(StringLength = 300)]
    public string Remark { get => remark; set => SetProperty(ref remark, value); }

    /// <summary>Where the line still has to be printed (kitchen, bar ...); empty once printed.</summary>
    [JsonProperty, Column(StringLength = 300)]
    public string Action { get => action; set => SetProperty(ref action, value); }

    /// <summary>The quantity not yet sent to the kitchen or bar.</summary>
    [JsonProperty, Column(DbType = "numeric(18,2)")]
    public decimal? PrnQty { get => prnQty; set => SetProperty(ref prnQty, value); }

    [Navigate(nameof(OrderID))]
    public ResOrders Orders { get => orders; set => SetProperty(ref orders, value); }

    [Navigate(nameof(ProductID))]
    public ResProductsLite ProductsLite { get => productsLite; set => SetProperty(ref productsLite, value); }

    /// <summary>The product's category, reached through a join that the query names.</summary>
    public ResCategories Category { get => category; set => SetProperty(ref category, value); }

    [Column(IsIgnore = true)]
    public decimal Total => (Quantity ?? 0) * UnitPrice * (100 - (Discount ?? 0)) / 100;

    [Column(IsIgnore = true)]
    public decimal BaseTotal => Total / (1 + (decimal)(Tax ?? 0));

    [Column(IsIgnore = true)]
    public decimal TaxTotal => Total - BaseTotal;

    int? orderID, discount;
    int productID;
    string userCode, productName, remark, action;
    decimal? quantity, priceBase, prnQty;
    decimal unitPrice;
    float? tax;
    ResOrders orders;
    ResProductsLite productsLite;
    ResCategories category;
}
