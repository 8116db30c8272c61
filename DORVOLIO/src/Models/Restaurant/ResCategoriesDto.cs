/*
 * Maps a row of the Categories table for FreeSql, whose ID is generated by the database; JSON
 * writes only the two marked properties.
 */
using System.ComponentModel;
using Newtonsoft.Json;

namespace DORVOLIO.Models.Restaurant;

[Newtonsoft.Json.JsonObject(MemberSerialization.OptIn)]
[FreeSql.DataAnnotations.Table(Name = "Categories")]
public class ResCategoriesDto
{
	[DisplayName("ID")]
	[JsonProperty]
	[FreeSql.DataAnnotations.Column(IsIdentity = true)]
	public int CategoryID { get; set; }

	[DisplayName("类别名称")]
	[JsonProperty]
	public string CategoryName { get; set; }
}
