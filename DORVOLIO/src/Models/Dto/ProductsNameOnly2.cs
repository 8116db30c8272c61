/*
 * Maps a narrow view of the Products table: ID, barcode, user code, name, price and stock.
 * DisableSyncStructure stops FreeSql from changing the table structure to match this class. Each
 * setter skips an equal value and otherwise stores it and raises OnPropertyChanged.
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
	[FreeSql.DataAnnotations.Table(Name = "Products", DisableSyncStructure = true)]
	public class ProductsNameOnly2 : DataTableBase
	{
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private int _ProductID;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _BarCode;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _UserCode;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private string _ProductName;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private decimal _UnitPrice;
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private double? _UnitsInStock;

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
				// The equality check means that assigning the same value again raises no change
				// event.
				if (_ProductID == value)
				{
					return;
				}
				_ProductID = value;
				OnPropertyChanged(nameof(ProductID));
			}
		}

		/// <summary>
		/// 条码
		/// </summary>
		[JsonProperty]
		[FreeSql.DataAnnotations.Column(StringLength = 128)]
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
		/// 自定义编码
		/// </summary>
		[JsonProperty]
		[FreeSql.DataAnnotations.Column(StringLength = 128)]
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
				_UserCode = value;
				OnPropertyChanged(nameof(UserCode));
			}
		}

		/// <summary>
		/// 产品名前缀
		/// </summary>
		[JsonProperty]
		[DisplayName("品名")]
		public string ProductName
		{
			get => _ProductName;
			set
			{
				if (_ProductName == value)
				{
					return;
				}
				_ProductName = value;
				OnPropertyChanged(nameof(ProductName));
			}
		}

		/// <summary>
		/// 售价
		/// </summary>
		[JsonProperty]
		[FreeSql.DataAnnotations.Column(DbType = "decimal(19,4)", IsIgnore = true)]
		[DisplayName("售价")]
		public decimal UnitPrice
		{
			// The column attribute sets IsIgnore, so FreeSql skips UnitPrice when mapping. After a
			// query it stays 0 unless code or JSON sets it.
			get => _UnitPrice;
			set
			{
				if (_UnitPrice == value)
				{
					return;
				}
				_UnitPrice = value;
				OnPropertyChanged(nameof(UnitPrice));
			}
		}
		/// <summary>
		/// 库存
		/// </summary>
		[JsonProperty]
		[FreeSql.DataAnnotations.Column(Position = 17)]
		[DisplayName("库存")]
		public double? UnitsInStock
		{
			// The nullable comparison treats null as equal to null but not equal to 0, so going
			// from null to 0 raises a change event while assigning null twice does not.
			get => _UnitsInStock;
			set
			{
				if (_UnitsInStock == value)
				{
					return;
				}
				_UnitsInStock = value;
				OnPropertyChanged(nameof(UnitsInStock));
			}
		}

		#endregion Property
	}
}
