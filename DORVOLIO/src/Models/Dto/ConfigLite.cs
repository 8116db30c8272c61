/*
 * Models one row of the Config table as a bindable, JSON-serializable record of a user's login,
 * permission flags and settings. FreeSql maps it through the class's Table attribute with
 * DisableSyncStructure set, so FreeSql does not alter that table's schema from this class.
 * MemberSerialization.OptIn limits JSON output to members marked JsonProperty. Every hand-written
 * setter compares the old and new value and returns early when they match; otherwise it stores the
 * value and calls OnPropertyChanged. The remaining setters delegate to the base class's
 * SetProperty.
 */
using Newtonsoft.Json;
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations.Schema;
using System.Diagnostics;

namespace DORVOLIO.Models.Dto
{

	/// <summary>
	/// KEY 配置表
	/// </summary>
	[JsonObject(MemberSerialization.OptIn)]
	[FreeSql.DataAnnotations.Index("uk_Username", "Username", true)]
	[FreeSql.DataAnnotations.Table(Name = nameof(Entity.Config), DisableSyncStructure = true)]
	public class ConfigLite : DataTableBase
	{
		#region Grid 23
		/// <summary>
		/// Backing fields marked DebuggerBrowsable Never are hidden from the debugger's variable
		/// view, so only the property shows there.
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int _employeeID;
		/// <summary>
		/// Identity column, so the database assigns the value on insert. The setter also notifies
		/// UidPublic, which is built from this value, before it notifies EmployeeID itself.
		/// </summary>
		[JsonProperty]
		[FreeSql.DataAnnotations.Column(IsIdentity = true)]
		[DisplayName("ID")]
		public int EmployeeID
		{ get => _employeeID; set { if (_employeeID == value) return; _employeeID = value; OnPropertyChanged(nameof(UidPublic)); OnPropertyChanged(nameof(EmployeeID)); } }


		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _username = "";
		/// <summary>
		/// Stored in the column named UserID and covered by the unique index uk_Username declared
		/// on the class. The ordinal comparison is case-sensitive, so changing "abc" to "ABC"
		/// counts as a change and raises both notifications. The field starts as an empty string
		/// rather than null.
		/// </summary>
		[JsonProperty]
		[FreeSql.DataAnnotations.Column(Name = "UserID", StringLength = 50)]
		[DisplayName("用户名")]
		public string Username
		{ get => _username; set { if (string.Equals(_username, value, StringComparison.Ordinal)) return; _username = value; OnPropertyChanged(nameof(UidPublic)); OnPropertyChanged(nameof(Username)); } }


		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _userPW;
		/// <summary>
		/// Password text capped at 50 characters, compared ordinally like Username.
		/// </summary>
		[JsonProperty]
		[FreeSql.DataAnnotations.Column(StringLength = 50)]
		[DisplayName("密码")]
		public string UserPW
		{ get => _userPW; set { if (string.Equals(_userPW, value, StringComparison.Ordinal)) return; _userPW = value; OnPropertyChanged(nameof(UserPW)); } }


		/// <summary>
		/// Read-only label, for example EmployeeID 7 and Username "abc" give "[7]abc". It is
		/// serialized but has no setter.
		/// </summary>
		[JsonProperty]
		[DisplayName("用户")]
		public string UidPublic => $"[{EmployeeID}]{Username}";



		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool _editCustomer;
		/// <summary>
		/// This flag and the ones after it up to DelDB have no Column attribute, so FreeSql maps
		/// each to a column with the same name as the property.
		/// </summary>
		[JsonProperty]
		[DisplayName("销售/商品/客户")]
		public bool EditCustomer
		{ get => _editCustomer; set { if (_editCustomer == value) return; _editCustomer = value; OnPropertyChanged(nameof(EditCustomer)); } }


		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool _editProduct;
		[JsonProperty]
		[DisplayName("进货/成本/店长")]
		public bool EditProduct
		{ get => _editProduct; set { if (_editProduct == value) return; _editProduct = value; OnPropertyChanged(nameof(EditProduct)); } }



		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool _authorityVouchers;
		[JsonProperty]
		[DisplayName("代金券管理")]
		public bool Authority_Vouchers
		{ get => _authorityVouchers; set { if (_authorityVouchers == value) return; _authorityVouchers = value; OnPropertyChanged(nameof(Authority_Vouchers)); } }



		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool _orderList;
		[JsonProperty]
		[DisplayName("查看记录")]
		public bool OrderList
		{ get => _orderList; set { if (_orderList == value) return; _orderList = value; OnPropertyChanged(nameof(OrderList)); } }



		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool _reportDay;
		[JsonProperty]
		[DisplayName("日报表")]
		public bool ReportDay
		{ get => _reportDay; set { if (_reportDay == value) return; _reportDay = value; OnPropertyChanged(nameof(ReportDay)); } }



		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool _reportMonth;
		[JsonProperty]
		[DisplayName("月报表")]
		public bool ReportMonth
		{ get => _reportMonth; set { if (_reportMonth == value) return; _reportMonth = value; OnPropertyChanged(nameof(ReportMonth)); } }



		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool _reportHide;
		[JsonProperty]
		[DisplayName("内部/打折")]
		public bool ReportHide
		{ get => _reportHide; set { if (_reportHide == value) return; _reportHide = value; OnPropertyChanged(nameof(ReportHide)); } }



		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool _customerPay;
		[JsonProperty]
		[DisplayName("欠款管理")]
		public bool CustomerPay
		{ get => _customerPay; set { if (_customerPay == value) return; _customerPay = value; OnPropertyChanged(nameof(CustomerPay)); } }



		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool _delDB;
		[JsonProperty]
		[DisplayName("编辑单据")]
		public bool DelDB
		{ get => _delDB; set { if (_delDB == value) return; _delDB = value; OnPropertyChanged(nameof(DelDB)); } }



		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool _configK;
		/// <summary>
		/// The property name differs from its column: FreeSql reads and writes the Config column,
		/// the same one ConfigNameRes maps to its own ConfigK.
		/// </summary>
		[JsonProperty]
		[FreeSql.DataAnnotations.Column(Name = "Config")]
		[DisplayName("配置/管理")]
		public bool ConfigK
		{ get => _configK; set { if (_configK == value) return; _configK = value; OnPropertyChanged(nameof(ConfigK)); } }



		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _language;
		[JsonProperty]
		[FreeSql.DataAnnotations.Column(StringLength = 50)]
		[DisplayName("语言")]
		public string Language
		{ get => _language; set { if (string.Equals(_language, value, StringComparison.Ordinal)) return; _language = value; OnPropertyChanged(nameof(Language)); } }


		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _fjson;
		/// <summary>
		/// StringLength -2 gives an unbounded text column, as noted at Permissions, so fjson and
		/// fjson2 have no 50- or 200-character cap.
		/// </summary>
		[JsonProperty]
		[FreeSql.DataAnnotations.Column(StringLength = -2)]
		[DisplayName("json")]
		public string fjson
		{ get => _fjson; set { if (string.Equals(_fjson, value, StringComparison.Ordinal)) return; _fjson = value; OnPropertyChanged(nameof(fjson)); } }


		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _fjson2;
		[JsonProperty]
		[FreeSql.DataAnnotations.Column(StringLength = -2)]
		[DisplayName("json2")]
		public string fjson2
		{ get => _fjson2; set { if (string.Equals(_fjson2, value, StringComparison.Ordinal)) return; _fjson2 = value; OnPropertyChanged(nameof(fjson2)); } }


		/// <summary>
		/// Unlike the fields above, this one has no DebuggerBrowsable attribute, and its setter
		/// hands off to the base class's SetProperty instead of the hand-written compare.
		/// </summary>
		private bool _webaut;
		[JsonProperty]
		[DisplayName("网络登录授权")]
		public bool webaut { get => _webaut; set => SetProperty(ref _webaut, value); }



		#region 分类授权

		/// <summary>
		/// Nullable so a NULL column value can load. The getter turns null into 无授权, so readers
		/// never see null.
		/// </summary>
		private Enums.EnumsProductionRecord? productionRecord = Enums.EnumsProductionRecord.无授权;
		/// <summary>
		/// The getter replaces null with 无授权, so setting null stores null but reads back as 无授权.
		/// FeePaymentRecord and SalesRecord follow the same pattern, each with its own enum.
		/// </summary>
		[JsonProperty]
		[DisplayName("生产销售登记表")]
		public Enums.EnumsProductionRecord? ProductionRecord
		{ get => productionRecord ?? Enums.EnumsProductionRecord.无授权; set => SetProperty(ref productionRecord, value); }


		private Enums.EnumsFeePaymentRecord? feePaymentRecord = Enums.EnumsFeePaymentRecord.无授权;
		[JsonProperty]
		[DisplayName("费用支付记录表")]
		public Enums.EnumsFeePaymentRecord? FeePaymentRecord
		{ get => feePaymentRecord ?? Enums.EnumsFeePaymentRecord.无授权; set => SetProperty(ref feePaymentRecord, value); }



		private Enums.EnumsSalesRecord? salesRecord = Enums.EnumsSalesRecord.无授权;
		[JsonProperty]
		[DisplayName("销售登记表")]
		public Enums.EnumsSalesRecord? SalesRecord
		{ get => salesRecord ?? Enums.EnumsSalesRecord.无授权; set => SetProperty(ref salesRecord, value); }


		#endregion


		/// <summary>
		/// Nullable backing for the same reason: a NULL value reads as false.
		/// </summary>
		private bool? user_hide = false;
		/// <summary>
		/// The property is a plain bool over a bool? field. The getter maps a null field to false,
		/// and assigned values are widened to bool? when passed to SetProperty.
		/// </summary>
		[JsonProperty]
		[DisplayName("隐藏")]
		public bool User_hide
		{ get => user_hide ?? false; set => SetProperty(ref user_hide, value); }



		#region 临时
		/// <summary>
		/// 图片
		/// </summary>
		private string pic;
		/// <summary>
		/// IsIgnore keeps PIC out of FreeSql reads and writes, but JsonProperty still includes it
		/// in JSON, so it exists only in memory and in serialized copies.
		/// </summary>
		[JsonProperty]
		[FreeSql.DataAnnotations.Column(IsIgnore = true)]
		[DisplayName("图片")]
		public string PIC
		{ get => pic; set => SetProperty(ref pic, value); }


		/// <summary>
		/// 临时
		/// </summary>
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool _synced;
		/// <summary>
		/// FreeSql ignores this column just as it ignores PIC, so the flag never reaches the Config
		/// table, and a row built from a database load starts with it false.
		/// </summary>
		[JsonProperty]
		[FreeSql.DataAnnotations.Column(IsIgnore = true)]
		[DisplayName("同步")]
		public bool Synced
		{ get => _synced; set { if (_synced == value) return; _synced = value; OnPropertyChanged(nameof(Synced)); } }

		// ### 特殊权限 ###
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool _authority1;
		/// <summary>
		/// Authority1 to Authority4 carry no Column attribute and map by property name. Only their
		/// display labels differ.
		/// </summary>
		[JsonProperty]
		[DisplayName("授权1")]
		public bool Authority1
		{ get => _authority1; set { if (_authority1 == value) return; _authority1 = value; OnPropertyChanged(nameof(Authority1)); } }



		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool _authority2;
		[JsonProperty]
		[DisplayName("重刷价格")]
		public bool Authority2
		{ get => _authority2; set { if (_authority2 == value) return; _authority2 = value; OnPropertyChanged(nameof(Authority2)); } }



		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool _authority3;
		[JsonProperty]
		[DisplayName("盘点A")]
		public bool Authority3
		{ get => _authority3; set { if (_authority3 == value) return; _authority3 = value; OnPropertyChanged(nameof(Authority3)); } }



		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private bool _authority4;
		[JsonProperty]
		[DisplayName("盘点B")]
		public bool Authority4
		{ get => _authority4; set { if (_authority4 == value) return; _authority4 = value; OnPropertyChanged(nameof(Authority4)); } }


		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _code1;
		/// <summary>
		/// Code1 to Code3 are text columns capped at 200 characters and compared ordinally on set.
		/// </summary>
		[JsonProperty]
		[FreeSql.DataAnnotations.Column(StringLength = 200)]
		[DisplayName("预留1")]
		public string Code1
		{ get => _code1; set { if (string.Equals(_code1, value, StringComparison.Ordinal)) return; _code1 = value; OnPropertyChanged(nameof(Code1)); } }


		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _code2;
		[JsonProperty]
		[FreeSql.DataAnnotations.Column(StringLength = 200)]
		[DisplayName("预留2")]
		public string Code2
		{ get => _code2; set { if (string.Equals(_code2, value, StringComparison.Ordinal)) return; _code2 = value; OnPropertyChanged(nameof(Code2)); } }


		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _code3;
		[JsonProperty]
		[FreeSql.DataAnnotations.Column(StringLength = 200)]
		[DisplayName("预留3")]
		public string Code3
		{ get => _code3; set { if (string.Equals(_code3, value, StringComparison.Ordinal)) return; _code3 = value; OnPropertyChanged(nameof(Code3)); } }

		/// <summary>
		///  高级权限分级设置
		/// </summary>
		private Entity.AdvancedPermissions permissions;
		/// <summary>
		/// JsonMap makes FreeSql store the whole AdvancedPermissions object as JSON text in this
		/// column and rebuild it on read. Newtonsoft serializes it as a nested object.
		/// </summary>
		[DisplayName("高级权限")]
		[FreeSql.DataAnnotations.JsonMap]
		[JsonProperty]
		[FreeSql.DataAnnotations.Column(StringLength = -2)]
		public Entity.AdvancedPermissions Permissions
		{
			//💡 指定 StringLength = -2 表示指定数据库字段类型为 text(sqlserver 是 NTEXT 类型）
			get
			{
				// If the lazy creation throws, the catch returns a new instance without storing
				// it, so the next read tries again.
				try
				{
					// Created on first read, so callers never get null even when the column was
					// empty.
					permissions ??= new Entity.AdvancedPermissions();
					return permissions;
				}
				catch (Exception)
				{
					return new Entity.AdvancedPermissions();
				}

			}
			// A null assignment is replaced by a fresh instance, so the property never holds null.
			// Equals(object, object) skips notification when the value is the same reference, or
			// equal by the type's own Equals.
			set { if (Equals(permissions, value)) return; permissions = value ?? new Entity.AdvancedPermissions(); OnPropertyChanged(nameof(Permissions)); }
		}

		#endregion

		#endregion

	}
}
