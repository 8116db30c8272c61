/*
 * Maps the employee table: login credentials, per-feature boolean permissions, nullable counters,
 * free-form JSON text, a photo, and the nested AdvancedPermissions object. Only members marked
 * JsonProperty are serialized by Json.NET. Most flags default to false and the counters to 0, so a
 * new employee starts with no rights.
 */
using DORVOLIO.Models.Dto;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using System.ComponentModel;

namespace DORVOLIO.Models.Entity
{
    /// <summary>
    /// 雇员信息表(管理界面-》用户管理-》所有用户)
    /// </summary>
    [JsonObject(MemberSerialization.OptIn)]
    public class Config : DataTableBase
    {
        /// <summary>
        /// FreeSql assigns this identity key on insert.
        /// </summary>
        [JsonProperty]
        [Column(IsIdentity = true)]
        [DisplayName("ID")]
        public int EmployeeID { get; set; }

        //登录系统账号，不能修改，为了用做操作员代码。
        [JsonProperty]
        [Column(StringLength = 50)]
        public string UserID { get; set; }

        /// <summary>
        /// Stored exactly as assigned, in a column of up to 50 characters.
        /// </summary>
        [JsonProperty]
        [Column(StringLength = 50)]
        public string UserPW { get; set; }

        [JsonProperty]
        public bool EditProduct { get; set; } = false;

        [JsonProperty]
        public bool EditCustomer { get; set; } = false;

        [JsonProperty]
        public bool Authority_Vouchers { get; set; } = false;

        [JsonProperty]
        public bool OrderList { get; set; } = false;

        [JsonProperty]
        public bool ReportDay { get; set; } = false;

        [JsonProperty]
        public bool ReportMonth { get; set; } = false;

        [JsonProperty]
        public bool ReportHide { get; set; } = false;

        [JsonProperty]
        public bool CustomerPay { get; set; } = false;

        [JsonProperty]
        public bool DelDB { get; set; } = false;

        /// <summary>
        /// In C# a member cannot share its enclosing class's name. The property is therefore called
        /// ConfigK and mapped to the column named Config.
        /// </summary>
        [JsonProperty]
        [Column(Name = "Config")]
        public bool ConfigK { get; set; } = false;

        /// <summary>
        /// New employees default to the zh-Hans culture name.
        /// </summary>
        [JsonProperty]
        [Column(StringLength = 50)]
        public string Language { get; set; } = "zh-Hans";

        [JsonProperty]
        public bool User_hide { get; set; } = false;//概览隐藏信息不显示给全部雇员。

        /// <summary>
        /// The value is nullable, so a row read from the database can hold null even though new
        /// objects start at 0.
        /// </summary>
        [JsonProperty]
        public int? ProductionRecord { get; set; } = 0;

        [JsonProperty]
        public int? FeePaymentRecord { get; set; } = 0;

        [JsonProperty]
        public int? SalesRecord { get; set; } = 0;

        /// <summary>
        /// fjson and fjson2 hold free text with no fixed length of 50 or 200.
        /// </summary>
        [JsonProperty]
        [Column(StringLength = -2)]
        public string fjson { get; set; } = null;

        [JsonProperty]
        [Column(StringLength = -2)]
        public string fjson2 { get; set; } = null;

        /// <summary>
        /// Raw bytes go straight into the row, with no length set on the column.
        /// </summary>
        [JsonProperty]
        public byte[] Picture { get; set; } = null;//压缩后照片

        #region 我的车间

        [JsonProperty]
        public bool webaut { get; set; } = false;//是否开启web服务器


        //WEB加工单使用的雇员ID
        [JsonProperty]
        public int? SellerID { get; set; } = 0;//web加工单发送消息通知

        #endregion

        #region 授权
        [JsonProperty]
        public bool Authority1 { get; set; } = false;
        [JsonProperty]
        public bool Authority2 { get; set; } = false;
        [JsonProperty]
        public bool Authority3 { get; set; } = false;
        [JsonProperty]
        public bool Authority4 { get; set; } = false;
        #endregion

        //AI预测第三方平台用的
        [JsonProperty]
        [Column(StringLength = 200)]
        public string Code1 { get; set; }

        [JsonProperty]
        [Column(StringLength = 200)]
        public string Code2 { get; set; }

        [JsonProperty]
        [Column(StringLength = 200)]
        public string Code3 { get; set; }

        /// <summary>
        /// JsonMap makes FreeSql keep the whole permission tree as JSON in one column. Without
        /// JsonProperty, the OptIn rule leaves it out of Config's own Json.NET output.
        /// </summary>
        [DisplayName("高级权限")]
        [JsonMap]
        public AdvancedPermissions Permissions { get; set; }
    }
}
