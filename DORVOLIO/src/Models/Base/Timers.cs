/*
 * Holds two models. Timers pairs a content string with an interval string. TicketFormat is a
 * receipt-layout record that FreeSql stores under an auto-assigned ID. Each TicketFormat setter
 * returns early on an equal value and otherwise stores it and raises OnPropertyChanged. Two static
 * factories return filled-in preset formats for Honduras and Panama.
 */
using System.ComponentModel;
using System.Diagnostics;

namespace DORVOLIO.Models.Base
{
    /// <summary>
    /// 定时
    /// </summary>
    public class Timers
    {
        /// <summary>
        /// Leaves Content and Interval null until they are assigned.
        /// </summary>
        public Timers() { }
        /// <summary>
        /// Both arguments are stored as given, in the order content then interval; the interval is
        /// not parsed or checked here.
        /// </summary>
        public Timers(string content, string interval)
        {
            Content = content;
            Interval = interval;
        }

        [DisplayName("定时内容")]
        public string Content { get; set; }

        [DisplayName("定时时间")]
        public string Interval { get; set; }
	}

    /// <summary>
    /// The field initializers below are the values a fresh instance shows before any preset or user
    /// edit, and the Panama preset relies on them for the fields it does not set.
    /// </summary>
    public class TicketFormat : Dto.DataTableBase
    {
        /// <summary>
        /// The defaults include Name "格式", the invoice range 1 to 10000, the currency prefix on and
        /// the currency printing off.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int _ID;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _Name = "格式";
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _InvoiceText = "Factura";
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _InvoicePrefix;
        /// <summary>
        /// No setter compares the range start with the range end, so any pair of ints can be
        /// stored, including a start above the end.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int _InvoiceNumberRangeStart = 1;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int _InvoiceNumberRangeEnd = 10000;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _InvoicePrefixText;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _CustomRemark;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _CurrencyCode;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _CurrencyName;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool _EnableCurrencyPrefix = true;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool _EnableCurrency;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _Discount;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _Exempt;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _Taxfree;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _Base;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _Tax;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _Subtotal = "Sub Total";
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _Receipt = "Recibido";
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _Change;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _Template;

		/// <summary>
		/// Because of IsIdentity together with IsPrimary, FreeSql treats ID as an auto-increment
		/// primary key, so the database assigns its value on insert.
		/// </summary>
		[FreeSql.DataAnnotations.Column(IsIdentity = true, IsPrimary = true)]
        public int ID { get => _ID; set { if (_ID == value) return; _ID = value; OnPropertyChanged(nameof(ID)); } }

        [DisplayName("名称")]
        public string Name { get => _Name; set { if (_Name == value) return; _Name = value; OnPropertyChanged(nameof(Name)); } }

        [DisplayName("发票文字")]
        public string InvoiceText { get => _InvoiceText; set { if (_InvoiceText == value) return; _InvoiceText = value; OnPropertyChanged(nameof(InvoiceText)); } }

        [DisplayName("Lote前缀")]
        public string InvoicePrefix { get => _InvoicePrefix; set { if (_InvoicePrefix == value) return; _InvoicePrefix = value; OnPropertyChanged(nameof(InvoicePrefix)); } }

        [DisplayName("Lote发票号码范围起始")]
		public int InvoiceNumberRangeStart { get => _InvoiceNumberRangeStart; set { if (_InvoiceNumberRangeStart == value) return; _InvoiceNumberRangeStart = value; OnPropertyChanged(nameof(InvoiceNumberRangeStart)); } }

        [DisplayName("Lote发票号码范围结束")]
		public int InvoiceNumberRangeEnd { get => _InvoiceNumberRangeEnd; set { if (_InvoiceNumberRangeEnd == value) return; _InvoiceNumberRangeEnd = value; OnPropertyChanged(nameof(InvoiceNumberRangeEnd)); } }

        [DisplayName("Lote前缀说明")]
        public string InvoicePrefixText { get => _InvoicePrefixText; set { if (_InvoicePrefixText == value) return; _InvoicePrefixText = value; OnPropertyChanged(nameof(InvoicePrefixText)); } }

		/// <summary>
		/// StringLength = -1 gives an unbounded text column, which fits multi-line remarks joined
		/// with \r\n, as in the Honduras preset.
		/// </summary>
		[Newtonsoft.Json.JsonProperty]
		[DisplayName("自定义备注")]
        [FreeSql.DataAnnotations.Column(StringLength = -1)]
        public string CustomRemark { get => _CustomRemark; set { if (_CustomRemark == value) return; _CustomRemark = value; OnPropertyChanged(nameof(CustomRemark)); } }

        [DisplayName("货币代码")]
        public string CurrencyCode { get => _CurrencyCode; set { if (_CurrencyCode == value) return; _CurrencyCode = value; OnPropertyChanged(nameof(CurrencyCode)); } }

        [DisplayName("货币名称")]
        public string CurrencyName { get => _CurrencyName; set { if (_CurrencyName == value) return; _CurrencyName = value; OnPropertyChanged(nameof(CurrencyName)); } }

        /// <summary>
        /// The prefix flag and the currency flag are set separately: the prefix flag defaults to
        /// true and the currency flag defaults to false, and both presets set both of them to true.
        /// </summary>
        [DisplayName("打印货币前缀")]
		public bool EnableCurrencyPrefix { get => _EnableCurrencyPrefix; set { if (_EnableCurrencyPrefix == value) return; _EnableCurrencyPrefix = value; OnPropertyChanged(nameof(EnableCurrencyPrefix)); } }

		[DisplayName("打印货币")]
		public bool EnableCurrency { get => _EnableCurrency; set { if (_EnableCurrency == value) return; _EnableCurrency = value; OnPropertyChanged(nameof(EnableCurrency)); } }

        /// <summary>
        /// Discount through Change hold the caption printed for each receipt line, as the presets
        /// show with values such as "Descuento y Rebajas" and "Su Cambio"; they do not hold
        /// amounts.
        /// </summary>
        [DisplayName("折扣")]
        public string Discount { get => _Discount; set { if (_Discount == value) return; _Discount = value; OnPropertyChanged(nameof(Discount)); } }

        [DisplayName("豁免金额")]
        public string Exempt { get => _Exempt; set { if (_Exempt == value) return; _Exempt = value; OnPropertyChanged(nameof(Exempt)); } }

        [DisplayName("免税金额")]
        public string Taxfree { get => _Taxfree; set { if (_Taxfree == value) return; _Taxfree = value; OnPropertyChanged(nameof(Taxfree)); } }

        [DisplayName("记录金额")]
        public string Base { get => _Base; set { if (_Base == value) return; _Base = value; OnPropertyChanged(nameof(Base)); } }

        [DisplayName("税率名称")]
        public string Tax { get => _Tax; set { if (_Tax == value) return; _Tax = value; OnPropertyChanged(nameof(Tax)); } }

		[DisplayName("合计")]
		public string Subtotal { get=> _Subtotal; set { if (_Subtotal == value) return; _Subtotal = value; OnPropertyChanged(nameof(Subtotal)); } }

        [DisplayName("收款金额")]
        public string Receipt { get => _Receipt; set { if (_Receipt == value) return; _Receipt = value; OnPropertyChanged(nameof(Receipt)); } }

        [DisplayName("找钱金额")]
        public string Change { get => _Change; set { if (_Change == value) return; _Change = value; OnPropertyChanged(nameof(Change)); } }

		/// <summary>
		/// The template uses the same unbounded column as CustomRemark and is also marked for
		/// Newtonsoft serialization.
		/// </summary>
		[Newtonsoft.Json.JsonProperty]
		[DisplayName("小票模板")]
        [FreeSql.DataAnnotations.Column(StringLength = -1)]
        public string Template { get => _Template; set { if (_Template == value) return; _Template = value; OnPropertyChanged(nameof(Template)); } }

		/// <summary>
		/// Each call returns a new instance, so a caller can edit the result without affecting
		/// later calls. This preset fills the invoice prefix, the range 1 to 10000, a two-line
		/// prefix text and a multi-line remark, but it leaves CurrencyName and Template null.
		/// </summary>
		public static TicketFormat Format1_Honduras() => new TicketFormat 
        { 
            Name = "洪都拉斯 Honduras", 
            InvoiceText = "Factura",
            InvoicePrefix = "004-001-01-",
            InvoiceNumberRangeStart = 1,
            InvoiceNumberRangeEnd = 10000,
            InvoicePrefixText = "Fecha Limite Emisin 29/8/2024\r\nRango Autorizado",
            CustomRemark = "#OCExcena\r\nRegistro SAG\r\n\r\nOriginal: Cliente\r\nCopia: Obligado Tributario Emisor",
            CurrencyCode = "L.",
            EnableCurrencyPrefix = true,
            EnableCurrency = true,
            Discount = "Descuento y Rebajas",
            Exempt = "Importe Exonerado",
            Taxfree = "Importe Excento",
            Base = "Importe Grabado",
            Tax = "ISV",
            Subtotal = "Sub Total",
            Receipt = "Recibido",
            Change = "Su Cambio",
        };
		/// <summary>
		/// This preset sets no invoice prefix, prefix text or remark, so those stay null. Its range
		/// keeps the field defaults of 1 and 10000, and CurrencyName and Template are left null.
		/// </summary>
		public static TicketFormat Format2_Panama() => new TicketFormat 
        { 
            Name = "巴拿马 Panama", 
            InvoiceText = "Factura", CurrencyCode = "B/.",
			EnableCurrencyPrefix = true,
			EnableCurrency = true,
            Discount = "Descuento y Rebajas", 
            Exempt = "Importe Exonerado", 
            Taxfree = "Importe Excento", 
            Base = "Importe Grabado", 
            Tax = "ITBMS", 
            Subtotal = "Sub Total", 
            Receipt = "Recibido", 
            Change = "Su Camblo",
		};
	}
}
