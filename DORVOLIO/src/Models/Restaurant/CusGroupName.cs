/*
 * Customer group stored through FreeSql, with an identity key, a name, a flag for using the second
 * price and a navigation list of member customers. JSON uses opt-in serialization, so only members
 * marked JsonProperty are written, which leaves Customers out.
 */
using System.Collections.Generic;
using System.ComponentModel;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using DORVOLIO.Models.Dto;

namespace DORVOLIO.Models.Restaurant;

/// <summary>
/// 客户分组
/// </summary>
[JsonObject(MemberSerialization.OptIn)]
public class CusGroupName : DataTableBase
{
	private int cusGroupID;
	private string? cusGroupname;
	private bool? usePrice2;
	private List<ResCustomersLite>? customers;

	/// <summary>
	/// ID
	/// </summary>
	[JsonProperty, DisplayName("ID"), Column(IsIdentity = true)]
	public int CusGroupID { get => cusGroupID; set { if (cusGroupID == value) return; cusGroupID = value; OnPropertyChanged(); } }

	/// <summary>
	/// 分组名称
	/// </summary>
	[JsonProperty, DisplayName("分组名称"), Column(StringLength = 128)]
	public string CusGroupname { get => cusGroupname; set { if (cusGroupname == value) return; cusGroupname = value; OnPropertyChanged(); } }

	/// <summary>
	/// Null is normalized on both sides. The getter reads a null field as false and the setter
	/// stores false for null, so callers never see null.
	/// </summary>
	[JsonProperty, DisplayName("使用价格2")]
	public bool? UsePrice2 { get => usePrice2 ?? false; set { if (usePrice2 == value) return; usePrice2 = value ?? false; OnPropertyChanged(); } }


	/// <summary>
	/// One-to-many link that matches ResCustomersLite.CusGroupID against this group's key.
	/// </summary>
	[Navigate(nameof(ResCustomersLite.CusGroupID))]
	public virtual List<ResCustomersLite>? Customers { get => customers; set { if (customers == value) return; customers = value; OnPropertyChanged(); } }
}
