/*
 * Maps another view of the Products table, with names, eight prices, codes and a timestamp.
 * MemberSerialization.OptIn limits Newtonsoft to members marked [JsonProperty], and every property
 * here carries that mark. ProductName, ProductName2, UnitPrice and UserCode pass through
 * SetProperty after their own equality check. The other properties assign the value and raise
 * OnPropertyChanged directly. The constructor sets UnitPrice2 to UnitPrice4 to 0, while UnitPrice5
 * to UnitPrice8 start null.
 */
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using System.ComponentModel;
using System.Diagnostics;

namespace DORVOLIO.Models.Dto
{
    /// <summary>
    /// 产品dto
    /// </summary>
	[JsonObject(MemberSerialization.OptIn)]
	[FreeSql.DataAnnotations.Table(Name = "Products", DisableSyncStructure = true)]
	public class ProductsNamePrice : DataTableBase
	{
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int _ProductID;
		private string _ProductName;
		private string _ProductName2;
		private decimal _UnitPrice;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private decimal? _UnitPrice2;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private decimal? _UnitPrice3;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private decimal? _UnitPrice4;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private decimal? _UnitPrice5;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private decimal? _UnitPrice6;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private decimal? _UnitPrice7;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private decimal? _UnitPrice8;
		private string _UserCode;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _BarCode;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _timestamp;

		#region Property

		/// <summary>
		/// 产品唯一值
		/// </summary>
		[JsonProperty]
		[FreeSql.DataAnnotations.Column(IsIdentity = true)]
		public int ProductID
		{
			get => _ProductID;
			set
			{
				if (_ProductID == value)
				{
					return;
				}
				_ProductID = value;
				OnPropertyChanged(nameof(ProductID));
			}
		}

		/// <summary>
		/// 产品名前缀
		/// </summary>
		[JsonProperty]
		[FreeSql.DataAnnotations.Column(Position = 3)]
		[DisplayName("名称")]
		public string ProductName
		{
			get => _ProductName;
			set
			{
				if (_ProductName == value)
				{
					return;
				}
				// The early return already filters out equal values, so only a differing value
				// reaches SetProperty.
				SetProperty(ref _ProductName, value, nameof(ProductName), null, false);
			}
		}

		/// <summary>
		/// This property shares Position = 3 with ProductName, so both claim the same column-order
		/// slot.
		/// </summary>
		[JsonProperty]
		[FreeSql.DataAnnotations.Column(Position = 3)]
		[DisplayName("名称2")]
		public string ProductName2
		{
			get => _ProductName2;
			set
			{
				if (_ProductName2 == value)
				{
					return;
				}
				SetProperty(ref _ProductName2, value, nameof(ProductName2), null, false);
			}
		}

		/// <summary>
		/// 售价
		/// </summary>
		[JsonProperty]
		[FreeSql.DataAnnotations.Column(DbType = "decimal(19,4)", Position = 7)]
		[DisplayName("售价")]
		public decimal UnitPrice
		{
			get => _UnitPrice;
			set
			{
				if (_UnitPrice == value)
				{
					return;
				}
				// The decimal(19,4) column allows 15 digits before the point and 4 after, for
				// example 123.4567.
				SetProperty(ref _UnitPrice, value, nameof(UnitPrice), null, false);
			}
		}
		/// <summary>
		/// The extra prices are nullable, so null means no price set and is kept distinct from 0;
		/// equality follows the lifted decimal comparison.
		/// </summary>
		[JsonProperty]
		[FreeSql.DataAnnotations.Column(DbType = "decimal(19,4)", Position = 8)]
		[DisplayName("售价2")]
		public decimal? UnitPrice2 { get => _UnitPrice2; set { if (_UnitPrice2 == value) return; _UnitPrice2 = value; OnPropertyChanged(nameof(UnitPrice2)); } }

		[JsonProperty]
		[FreeSql.DataAnnotations.Column(DbType = "decimal(19,4)", Position = 9)]
		[DisplayName("售价3")]
		public decimal? UnitPrice3 { get => _UnitPrice3; set { if (_UnitPrice3 == value) return; _UnitPrice3 = value; OnPropertyChanged(nameof(UnitPrice3)); } }

		[JsonProperty]
		[FreeSql.DataAnnotations.Column(DbType = "decimal(19,4)", Position = 10)]
		[DisplayName("售价4")]
		public decimal? UnitPrice4 { get => _UnitPrice4; set { if (_UnitPrice4 == value) return; _UnitPrice4 = value; OnPropertyChanged(nameof(UnitPrice4)); } }

		[JsonProperty]
		[FreeSql.DataAnnotations.Column(DbType = "decimal(19,4)", Position = 11)]
		[DisplayName("售价5")]
		public decimal? UnitPrice5 { get => _UnitPrice5; set { if (_UnitPrice5 == value) return; _UnitPrice5 = value; OnPropertyChanged(nameof(UnitPrice5)); } }

		[JsonProperty]
		[FreeSql.DataAnnotations.Column(DbType = "decimal(19,4)", Position = 12)]
		[DisplayName("售价6")]
		public decimal? UnitPrice6 { get => _UnitPrice6; set { if (_UnitPrice6 == value) return; _UnitPrice6 = value; OnPropertyChanged(nameof(UnitPrice6)); } }

		[JsonProperty]
		[FreeSql.DataAnnotations.Column(DbType = "decimal(19,4)", Position = 13)]
		[DisplayName("售价7")]
		public decimal? UnitPrice7 { get => _UnitPrice7; set { if (_UnitPrice7 == value) return; _UnitPrice7 = value; OnPropertyChanged(nameof(UnitPrice7)); } }

		[JsonProperty]
		[FreeSql.DataAnnotations.Column(DbType = "decimal(19,4)", Position = 14)]
		[DisplayName("售价8")]
		public decimal? UnitPrice8 { get => _UnitPrice8; set { if (_UnitPrice8 == value) return; _UnitPrice8 = value; OnPropertyChanged(nameof(UnitPrice8)); } }
		/// <summary>
		/// 自定义编码
		/// </summary>
		[JsonProperty]
		[FreeSql.DataAnnotations.Column(StringLength = 128, Position = 1)]
		[DisplayName("编号")]
		public string UserCode
		{
			get => _UserCode;
			set
			{
				if (_UserCode == value)
				{
					return;
				}
				SetProperty(ref _UserCode, value, nameof(UserCode), null, false);
			}
		}

		/// <summary>
		/// 条码
		/// </summary>
		[JsonProperty]
		[FreeSql.DataAnnotations.Column(StringLength = 128, Position = 2)]
		[DisplayName("条码")]
		public string BarCode
		{
			get => _BarCode;
			set
			{
				if (_BarCode == value)
				{
					return;
				}
				_BarCode = value;
				OnPropertyChanged(nameof(BarCode));
			}
		}

		/// <summary>
		/// The lower-case name is used as is for both the column and the JSON member, and the value
		/// is stored as text of up to 128 characters.
		/// </summary>
		[JsonProperty]
		[FreeSql.DataAnnotations.Column(StringLength = 128)]
		public string timestamp { get => _timestamp; set { if (_timestamp == value) return; _timestamp = value; OnPropertyChanged(nameof(timestamp)); } }
		#endregion Property
		/// <summary>
		/// The assignments run through the setters, and since null differs from 0 each one raises
		/// OnPropertyChanged. UnitPrice5 to UnitPrice8 are left null.
		/// </summary>
		public ProductsNamePrice() { UnitPrice2 = 0; UnitPrice3 = 0; UnitPrice4 = 0; }
	}
}
