/*
 * Holds one product row for a narrower Excel import, with no identity key or UUID. It carries
 * code, barcode, two names, purchase and two selling prices, discount, stock, category, remark and
 * tax. Setters skip unchanged values and raise change notification either through SetProperty or
 * directly via OnPropertyChanged. The attributes supply captions, column mapping and validation
 * rules. BarCode falls back to the user code when blank, so UserCode's setter also signals BarCode
 * so that bound views refresh the derived value.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using Newtonsoft.Json;
using FreeSql.DataAnnotations;
using DORVOLIO.Models.Dto;

namespace DORVOLIO.Models
{
	/// <summary>
	/// ExcelImport 产品
	/// </summary>
	public class ProductsImportRes : DataTableBase
	{
		/// <summary>
		/// The setter raises a change for BarCode as well, because BarCode reads this field
		/// whenever barCode is blank.
		/// </summary>
		private string? userCode;
		/// <summary>
		/// A blank barCode reads as userCode. For example, barCode null with userCode "B7" makes
		/// BarCode return "B7".
		/// </summary>
		private string? barCode;
		private string? productName;
		private decimal? pricePurchase;
		private decimal unitPrice;
		/// <summary>
		/// Whole-number percentage, checked by the Range on Discount.
		/// </summary>
		private int discount;
		private int unitsInStock;
		private string? categoryName;
		private string? remark;
		private string? productName2;
		private decimal? unitPrice2;
		private float tax;

		/// <summary>
		/// 编号
		/// </summary>
		[JsonProperty, Required(ErrorMessage = "{0}不能为空"), DisplayName("编号"), Column(Position = 1, StringLength = 128)]
		public string UserCode { get => userCode; set { if (userCode == value) return; SetProperty(ref userCode!, value); OnPropertyChanged(nameof(BarCode)); } }

		/// <summary>
		/// 条码
		/// </summary>
		[JsonProperty, Required(ErrorMessage = "{0}不能为空"), DisplayName("条码"), Column(Position = 2, StringLength = 128)]
		public string BarCode { get => string.IsNullOrWhiteSpace(barCode) ? userCode! : barCode; set { if (barCode == value) return; SetProperty(ref barCode!, value); } }

		/// <summary>
		/// 名称
		/// </summary>
		[JsonProperty, Required(ErrorMessage = "商品{0}不能为空"), DisplayName("名称"), Column(Position = 3)]
		public string ProductName { get => productName; set { if (productName == value) return; SetProperty(ref productName!, value); } }

		/// <summary>
		/// 进价
		/// </summary>
		[JsonProperty, DisplayName("进价"), Column(Position = 6, DbType = "decimal(19,4)")]
		public decimal? PricePurchase { get => pricePurchase; set { if (pricePurchase == value) return; SetProperty(ref pricePurchase, value); } }

		/// <summary>
		/// 售价
		/// </summary>
		[JsonProperty, DisplayName("售价"), Column(Position = 7, DbType = "decimal(19,4)")]
		public decimal UnitPrice { get => unitPrice; set { if (unitPrice == value) return; SetProperty(ref unitPrice, value); } }

		/// <summary>
		/// Discount must be an int from 0 to 100 inclusive. A value of 101 fails validation, and
		/// the message puts the display name in place of {0}.
		/// </summary>
		[JsonProperty, DisplayName("折扣"), Range(typeof(int), "0", "100", ErrorMessage = "{0}范围 (0-100)."), Column(Position = 16)]
		public int Discount { get => discount; set { if (discount == value) return; SetProperty(ref discount, value); } }

		/// <summary>
		/// 库存
		/// </summary>
		[JsonProperty, DisplayName("库存"), Column(Position = 17)]
		public int UnitsInStock { get => unitsInStock; set { if (unitsInStock == value) return; unitsInStock = value; OnPropertyChanged(); } }

		/// <summary>
		/// 类别
		/// </summary>
		[JsonProperty, DisplayName("类别")]
		public string? CategoryName { get => categoryName; set { if (categoryName == value) return; categoryName = value; OnPropertyChanged(); } }

		/// <summary>
		/// 备注
		/// </summary>
		[JsonProperty, DisplayName("备注"), Column(StringLength = -1)]
		public string? Remark { get => remark; set { if (remark == value) return; remark = value; OnPropertyChanged(); } }


		/// <summary>
		/// 名称2
		/// </summary>
		[JsonProperty, DisplayName("名称2")]
		public string ProductName2 { get => productName2; set { if (productName2 == value) return; SetProperty(ref productName2!, value); } }

		/// <summary>
		/// Nullable second price. The constructor starts it at 0, so it reads 0 until it is set to
		/// something else.
		/// </summary>
		[JsonProperty, DisplayName("售价2"), Column(Position = 8, DbType = "decimal(19,4)")]
		public decimal? UnitPrice2 { get => unitPrice2; set { if (unitPrice2 == value) return; unitPrice2 = value; OnPropertyChanged(); } }

		/// <summary>
		/// 税率
		/// </summary>
		[JsonProperty, DisplayName("税率"), Column(Position = 15), Range(0d, 1d, ErrorMessage = "{0}范围 (0.00 - 1.00)")]
		public float Tax { get => tax; set { if (tax == value) return; SetProperty(ref tax, value); } }

		/// <summary>
		/// Sets the defaults on the fields directly, so construction raises no change
		/// notifications.
		/// </summary>
		public ProductsImportRes()
		{
			discount = 0;
			unitPrice2 = 0;
			// Default tax rate of 0.1, unlike the 0.21 in ProductsImport2; both sit inside the 0
			// to 1 Range on Tax.
			tax = 0.1f;
		}
	}
}
