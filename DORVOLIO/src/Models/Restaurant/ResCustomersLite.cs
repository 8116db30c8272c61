using DORVOLIO.Models.Dto;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;

namespace DORVOLIO.Models.Restaurant;

/// <summary>
/// A customer, which is also how a table is kept: CustomerID is the table's name (table Customers).
/// </summary>
[Table(Name = "Customers", DisableSyncStructure = true)]
[JsonObject(MemberSerialization.OptIn)]
public class ResCustomersLite : DataTableBase
{
    [JsonProperty, Column(IsPrimary = true, StringLength = 255)]
    public string CustomerID { get => customerID; set => SetProperty(ref customerID, value); }

    [JsonProperty, Column(StringLength = 255)]
    public string CompanyName { get => companyName; set => SetProperty(ref companyName, value); }

    [JsonProperty, Column(StringLength = 255)]
    public string TaxNumber { get => taxNumber; set => SetProperty(ref taxNumber, value); }

    [JsonProperty, Column(StringLength = 255)]
    public string Address { get => address; set => SetProperty(ref address, value); }

    [JsonProperty, Column(StringLength = 255)]
    public string City { get => city; set => SetProperty(ref city, value); }

    [JsonProperty, Column(StringLength = 255)]
    public string PostalCode { get => postalCode; set => SetProperty(ref postalCode, value); }

    [JsonProperty, Column(StringLength = 50)]
    public string Region { get => region; set => SetProperty(ref region, value); }

    [JsonProperty, Column(StringLength = 255)]
    public string Phone { get => phone; set => SetProperty(ref phone, value); }

    [JsonProperty, Column(StringLength = 128)]
    public string Color { get => color; set => SetProperty(ref color, value); }

    /// <summary>The customer group (CusGroupName.CusGroupID).</summary>
    [JsonProperty]
    public int? CusGroup { get => cusGroup; set => SetProperty(ref cusGroup, value); }

    /// <summary>The customer group under the name of its key in CusGroupName.</summary>
    [Column(IsIgnore = true)]
    public int? CusGroupID { get => CusGroup; set => CusGroup = value; }

    [Navigate(nameof(CusGroup))]
    public CusGroupName groupName { get => _groupName; set => SetProperty(ref _groupName, value); }

    [JsonProperty, Column(IsIgnore = true)]
    public string CusGroupname => groupName?.CusGroupname;

    [JsonProperty, Column(StringLength = 255)]
    public string username { get => _username; set => SetProperty(ref _username, value); }

    [JsonProperty, Column(StringLength = 255)]
    public string password { get => _password; set => SetProperty(ref _password, value); }

    /// <summary>Tax number printed on a ticket for this customer; filled when the ticket is made.</summary>
    [Column(IsIgnore = true)]
    public string CompanyTaxNumber { get => companyTaxNumber; set => SetProperty(ref companyTaxNumber, value); }

    /// <summary>How the order is paid, as printed on the ticket.</summary>
    [Column(IsIgnore = true)]
    public string PaymentType { get => paymentType; set => SetProperty(ref paymentType, value); }

    /// <summary>How the order is served (inside, take away ...), as printed on the ticket.</summary>
    [Column(IsIgnore = true)]
    public string ShipType { get => shipType; set => SetProperty(ref shipType, value); }

    string customerID, companyName, taxNumber, address, city, postalCode, region, phone, color;
    string _username, _password, companyTaxNumber, paymentType, shipType;
    int? cusGroup;
    CusGroupName _groupName;
}
