/*
 * Maps the existing Suppliers table for FreeSql with structure sync disabled, so the table's
 * schema is left untouched. BootstrapBlazor generates a searchable, filterable and sortable table
 * with tips from the class.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using BootstrapBlazor.Components;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;

namespace DORVOLIO.Models.Dto;


[AutoGenerateClass(Searchable = true,Filterable =true,Sortable =true,ShowTips =true)]
[Table(Name = "Suppliers", DisableSyncStructure = true)]
public class SimpleSuppliers
{
    /// <summary>
    /// The identity key stays hidden in the generated UI but is still serialized.
    /// </summary>
    [AutoGenerateColumn(Visible =false)]
    [JsonProperty]
    [Column(IsIdentity = true)]
    [DisplayName("序号")]
    public int SupplierID { get; set; }


    /// <summary>
    /// {0} in the message is replaced by the display name 名称.
    /// </summary>
    [Required(ErrorMessage = "{0}不能为空")]
    [JsonProperty]
    [DisplayName("名称")]
    public string CompanyName { get; set; }
    [JsonProperty]
    [Column(StringLength = 24)]
    [DisplayName("电话")]
    public string Phone { get; set; }

    [AutoGenerateColumn(Visible = false)]
    [JsonProperty]
    [Column(StringLength = 50)]
    [DisplayName("城市")]
    public string City { get; set; }
    [AutoGenerateColumn(Visible = false)]
    [DisplayName("地址")]
    public string Address { get; set; }
    //最近进货日期
    [AutoGenerateColumn(FormatString = "yyyy-MM-dd")]
    [JsonProperty]
    [DisplayName("最近进货日期")]
    public DateTime? LastPurchaseDate { get; set; }
}
