/*
 * Maps one row of the Customers table for FreeSql and shapes it for JSON and BootstrapBlazor
 * grids. Persisted columns sit beside order-related values marked IsIgnore, which FreeSql neither
 * reads nor writes, so other code must fill them. Setters go through the inherited SetProperty,
 * except groupName, which raises its own notifications. The two Navigate members let FreeSql reach
 * the customer's group through CusGroup and its orders through CustomerID. With opt-in
 * serialization only [JsonProperty] members reach JSON, so the navigation objects stay out while
 * the group name derived from them goes in.
 */
using DORVOLIO.Models.Dto;
using BootstrapBlazor.Components;
using FreeSql;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Diagnostics;
using System.Runtime.CompilerServices;

namespace DORVOLIO.Models.Restaurant;

/// <summary>
/// 餐饮客户
/// </summary>
[FreeSql.DataAnnotations.Table(Name = "Customers", DisableSyncStructure = true)]
[JsonObject(MemberSerialization.OptIn)]
public class ResCustomersDto : DataTableBase
{
    /// <summary>
    /// Primary key, and also the key the Orderss navigation matches orders on.
    /// </summary>
    [Column(IsPrimary = true)]
    [JsonProperty]
    public string CustomerID { get => customerID; set => this.SetProperty(ref customerID, value); }
    [JsonProperty]
    public string CompanyName { get => companyName; set => this.SetProperty(ref companyName, value); }

    [JsonProperty]
    public string Phone { get => phone; set => this.SetProperty(ref phone, value); }
    [JsonProperty]
    public string Address { get => address; set => this.SetProperty(ref address, value); }
    [JsonProperty]
    public string City { get => city; set => this.SetProperty(ref city, value); }

    /// <summary>
    /// Color is the only column here given an explicit length, 128 characters.
    /// </summary>
    [JsonProperty]
    [Column(StringLength = 128)]
    public string? Color { get => color; set => SetProperty(ref color, value); }

    /// <summary>
    /// Key for the groupName navigation; the group object itself is separate and may be null even
    /// when this has a value.
    /// </summary>
    [JsonProperty]
    public int? CusGroup { get => cusGroup; set => this.SetProperty(ref cusGroup, value); }

    /// <summary>
    /// Computed on every read with no backing field: a loaded group yields its CusGroupname, while
    /// a null groupName serializes as "SinGroup".
    /// </summary>
    [JsonProperty]
    public string? CusGroupname => groupName?.CusGroupname ?? "SinGroup";



    /// <summary>
    /// 订单状态
    /// </summary>
    [JsonProperty]
    [Column(IsIgnore = true)]
    public OrderStatus? Status { get => status; set => this.SetProperty(ref status, value); }
    /// <summary>
    /// This and the IsIgnore members after it hold per-order data for display and JSON only, and
    /// keep their defaults unless code sets them.
    /// </summary>
    [Column(IsIgnore = true)]
    [JsonProperty]
    public int? OrderID { get => orderID; set => this.SetProperty(ref orderID, value); }

    [JsonProperty]
    [Column(IsIgnore = true)]
    public DateTime? RequiredDate { get => requiredDate; set => this.SetProperty(ref requiredDate, value); }
    [JsonProperty]
    [Column(IsIgnore = true)]
    public string? ShipType { get => shipType; set => this.SetProperty(ref shipType, value); }
    [Column(IsIgnore = true)]
    [JsonProperty]
    public decimal SubTotal { get => subTotal; set => this.SetProperty(ref subTotal, value); }
    /// <summary>
    /// Stored independently of SubTotal; changing SubTotal does not update this text.
    /// </summary>
    [Column(IsIgnore = true)]
    [JsonProperty]
    public string? SubTotalFormat { get => subTotalFormat; set => this.SetProperty(ref subTotalFormat, value); }
    [JsonProperty]
    [Column(IsIgnore = true)]
    public string? ShipCustomerID { get => shipCustomerID; set => this.SetProperty(ref shipCustomerID, value); }

    [JsonProperty]
    [Column(IsIgnore = true)]
    public string? ShipCustomerStr { get => shipCustomerStr; set => this.SetProperty(ref shipCustomerStr, value); }
    [Column(IsIgnore = true)]
    [JsonProperty]
    public string? ShipCustomerInfo { get => shipCustomerInfo; set => this.SetProperty(ref shipCustomerInfo, value); }
    [JsonProperty]
    [Column(IsIgnore = true)]
    [DisplayName("图片")]
    public string? PIC { get => pic; set => this.SetProperty(ref pic, value); }
    [JsonProperty]
    [Column(IsIgnore = true)]
    [DisplayName("同步标识")]
    public bool Synced { get => synced; set => this.SetProperty(ref synced, value); }
    /// <summary>
    /// Unlike PIC, this is persisted; StringLength -1 asks FreeSql for an unbounded text column,
    /// and the generated add and edit forms show it read-only.
    /// </summary>
    [JsonProperty]
    [AutoGenerateColumn(Order = 4, IsReadonlyWhenAdd = true, IsReadonlyWhenEdit = true)]
    [DisplayName("图片")]
    [Column(StringLength = -1)]
    public string Picture { get => picture; set => this.SetProperty(ref picture, value); }

    /// <summary>
    /// The Equals check makes an unchanged assignment raise nothing; otherwise CusGroupname is
    /// announced too, because it depends on this value and has no setter of its own.
    /// </summary>
    [Navigate(nameof(CusGroup))]
    public virtual CusGroupName? groupName
    {
        get => getGroupType_cusGroupname;
        set
        {
            if (Equals(getGroupType_cusGroupname, value)) return;
            getGroupType_cusGroupname = value;
            OnPropertyChanged(nameof(CusGroupname));
            OnPropertyChanged(nameof(groupName));
        }
    }



    /// <summary>
    /// Orders are joined on CustomerID; lacking [JsonProperty], the list never reaches JSON.
    /// </summary>
    [Navigate(nameof(CustomerID))]
    public virtual List<ResOrders>? Orderss { get => orderss; set => this.SetProperty(ref orderss, value); }
    /// <summary>
    /// Backing field for groupName, assigned only through its setter.
    /// </summary>
    CusGroupName? getGroupType_cusGroupname;

    /// <summary>
    /// Hides customerID from debugger variable views; the other fields stay visible.
    /// </summary>
    [DebuggerBrowsable(DebuggerBrowsableState.Never)] string customerID;
     string companyName;
     string address;
     string city;
     string phone;
     string color;
     int? cusGroup;
     OrderStatus? status;
     int? orderID;
     DateTime? requiredDate;
     string shipType;
     decimal subTotal;
     string subTotalFormat;
     string shipCustomerID;
     string shipCustomerStr;
     string shipCustomerInfo;
     string pic;
     bool synced;
     string picture;
     List<ResOrders>? orderss;

}
