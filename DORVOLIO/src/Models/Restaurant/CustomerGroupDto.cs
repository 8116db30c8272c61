using FreeSql.DataAnnotations;
using Newtonsoft.Json;

namespace DORVOLIO.Models.Restaurant;

/// <summary>
/// 客户分组
/// </summary>
[JsonObject(MemberSerialization.OptIn), Table(Name = "Customers", DisableSyncStructure = true)]
public class CustomerGroupDto
{
	/// <summary>
	/// 分组名称
	/// </summary>
	public string CusGroupname { get; set; }

	/// <summary>
	/// ID
	/// </summary>
	public int CusGroup { get; set; }

	/// <summary>
	/// Has no JsonProperty, so under MemberSerialization.OptIn it is not serialized.
	/// DisableSyncStructure stops FreeSql from creating or altering the Customers table for this
	/// class.
	/// </summary>
	public bool UsePrice2 { get; set; }
}
