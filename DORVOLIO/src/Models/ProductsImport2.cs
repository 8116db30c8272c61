/*
 * Holds one product row read from an Excel import and exposes each value for binding, JSON and
 * FreeSql mapping. Every setter returns early when the value is unchanged, then either passes the
 * new value through SetProperty or stores it itself and calls OnPropertyChanged. The attributes
 * drive the rest of the behaviour. DisplayName gives the column caption, Column sets the database
 * position, length or type, and Required and Range mark the values that validation rejects. A few
 * getters derive their result, so a read can differ from what was last written.
 */
using System;
using System.ComponentModel;
using Newtonsoft.Json;
using System.ComponentModel.DataAnnotations;
using FreeSql.DataAnnotations;
using DORVOLIO.Models.Dto;

namespace DORVOLIO.Models
{
	/// <summary>
	/// ExcelImport 产品
	/// </summary>
	public class ProductsImport2 : DataTableBase
	{
		/// <summary>
		/// Identity key: Column(IsIdentity) on ProductID leaves the value to the database, and
		/// Position 0 puts it first among the ordered columns.
		/// </summary>
		private int productID;
		private Guid? uuid;
		/// <summary>
		/// UserCode's setter also raises a change for BarCode, because BarCode reads this field
		/// whenever barCode is blank.
		/// </summary>
		private string? userCode;
		/// <summary>
		/// When this is null, empty or whitespace, BarCode reads userCode instead. For example,
		/// barCode "  " with userCode "A100" reads as "A100".
		/// </summary>
		private string? barCode;
		private string? productName;
		private decimal? pricePurchase;
		/// <summary>
		/// Non-nullable, so a selling price that was never set reads as 0, not null.
		/// </summary>
		private decimal unitPrice;
		/// <summary>
		/// Whole-number percentage; the Range on Discount accepts 0 to 100.
		/// </summary>
		private int discount;
		private int unitsInStock;
		private string? categoryName;
		private string? categoryTopName;
		private string? remark;
		private string? optionS1;
		/// <summary>
		/// Both pack sizes treat a stored 0 as 1 when read, and the constructor also starts them at
		/// 1.
		/// </summary>
		private int quantityPerUnit;
		private int quantityPerUnit2nd;
		private string? productName2;
		private decimal? unitPrice2;
		/// <summary>
		/// Stored as a float; the Range on Tax allows 0 to 1 inclusive.
		/// </summary>
		private float tax;
		private string? supplier;
		private string? storageLocation;
		/// <summary>
		/// Both ends of the discount period are nullable, so a row may carry no period at all.
		/// </summary>
		private DateTime? dtoStartDate;
		private DateTime? dtoExipDate;
		private DateTime? expirationDate;

		/// <summary>
		/// ID
		/// </summary>
		[JsonProperty, DisplayName("ID"), Column(IsIdentity = true, Position = 0)]
		public int ProductID { get => productID; set { if (productID == value) return; productID = value; OnPropertyChanged(); } }

		/// <summary>
		/// UUID
		/// </summary>
		[JsonProperty, DisplayName("UUID"), Column(StringLength = 450)]
		public Guid? UUID { get => uuid; set { if (uuid == value) return; uuid = value; OnPropertyChanged(); } }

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
		/// The int Range keeps Discount between 0 and 100 inclusive. A value of 15 passes, while
		/// 120 fails with the message, in which the display name replaces {0}. Unlike UnitsInStock,
		/// this setter goes through SetProperty.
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
		/// 顶级类别
		/// </summary>
		[JsonProperty, DisplayName("顶层类别")]
		public string? CategoryTopName { get => categoryTopName; set { if (categoryTopName == value) return; categoryTopName = value; OnPropertyChanged(); } }

		/// <summary>
		/// 备注
		/// </summary>
		[JsonProperty, DisplayName("备注"), Column(StringLength = -1)]
		public string? Remark { get => remark; set { if (remark == value) return; remark = value; OnPropertyChanged(); } }

		/// <summary>
		/// APP多规格
		/// </summary>
		[JsonProperty, DisplayName("APP多规格")]
		public string? OptionS1 { get => optionS1; set { if (optionS1 == value) return; optionS1 = value; OnPropertyChanged(); } }

		/// <summary>
		/// 小包
		/// </summary>
		[JsonProperty, DisplayName("小包"), Column(Position = 4)]
		public int QuantityPerUnit { get => quantityPerUnit == 0 ? 1 : quantityPerUnit; set { if (quantityPerUnit == value) return; SetProperty(ref quantityPerUnit, value); } }

		/// <summary>
		/// 大包
		/// </summary>
		[JsonProperty, DisplayName("大包"), Column(Position = 5)]
		public int QuantityPerUnit2nd { get => quantityPerUnit2nd == 0 ? 1 : quantityPerUnit2nd; set { if (quantityPerUnit2nd == value) return; SetProperty(ref quantityPerUnit2nd, value); } }


		/// <summary>
		/// 名称2
		/// </summary>
		[JsonProperty, DisplayName("名称2")]
		public string ProductName2 { get => productName2; set { if (productName2 == value) return; SetProperty(ref productName2!, value); } }

		/// <summary>
		/// Nullable second price. The constructor sets it to 0, so a fresh row reads 0 rather than
		/// null until a caller assigns null. Its setter stores the value directly and calls
		/// OnPropertyChanged instead of SetProperty.
		/// </summary>
		[JsonProperty, DisplayName("售价2"), Column(Position = 8, DbType = "decimal(19,4)")]
		public decimal? UnitPrice2 { get => unitPrice2; set { if (unitPrice2 == value) return; unitPrice2 = value; OnPropertyChanged(); } }

		/// <summary>
		/// 税率
		/// </summary>
		[JsonProperty, DisplayName("税率"), Column(Position = 15), Range(0d, 1d, ErrorMessage = "{0}范围 (0.00 - 1.00)")]
		public float Tax { get => tax; set { if (tax == value) return; SetProperty(ref tax, value); } }

		/// <summary>
		/// 供应商
		/// </summary>
		[JsonProperty, DisplayName("供应商")]
		public string? Supplier { get => supplier; set { if (supplier == value) return; supplier = value; OnPropertyChanged(); } }

		/// <summary>
		/// 存放位置
		/// </summary>
		[JsonProperty, DisplayName("存放位置"), Column(StringLength = 100)]
		public string? StorageLocation { get => storageLocation; set { if (storageLocation == value) return; storageLocation = value; OnPropertyChanged(); } }

		/// <summary>
		/// 优惠活动 - 有效起始日
		/// </summary>
		[JsonProperty, DisplayName("折扣开始")]
		public DateTime? DtoStartDate { get => dtoStartDate; set { if (dtoStartDate == value) return; dtoStartDate = value; OnPropertyChanged(); } }

		/// <summary>
		/// 优惠活动 - 有效截止日
		/// </summary>
		[JsonProperty, DisplayName("折扣结束")]
		public DateTime? DtoExipDate { get => dtoExipDate; set { if (dtoExipDate == value) return; dtoExipDate = value; OnPropertyChanged(); } }

		/// <summary>
		/// 产品过期日
		/// </summary>
		[JsonProperty, DisplayName("过期日")]
		public DateTime? ExpirationDate { get => expirationDate; set { if (expirationDate == value) return; expirationDate = value; OnPropertyChanged(); } }

		/// <summary>
		/// Writes the defaults straight to the backing fields, so no change notifications are
		/// raised during construction.
		/// </summary>
		public ProductsImport2()
		{
			discount = 0;
			// Both pack sizes start at 1. The getters would also map 0 to 1, so reads give 1
			// either way.
			quantityPerUnit = 1;
			quantityPerUnit2nd = 1;
			unitPrice2 = 0;
			// The default tax rate of 0.21 sits inside the 0 to 1 Range on Tax.
			tax = 0.21f;
		}
	}
}
