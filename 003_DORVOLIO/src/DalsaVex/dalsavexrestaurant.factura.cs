using DORVOLIO.Models.Dto;
using Newtonsoft.Json;
using System;
using System.Diagnostics;
using FreeSql.DataAnnotations;
namespace DalsaVex
{
	[JsonObject(MemberSerialization.OptIn)]
	[Table(DisableSyncStructure = true)]
	public class factura : DataTableBase{
		/// <summary>
		/// FacturaNo is the primary key, so two invoices cannot share the same number.
		/// </summary>
		[JsonProperty,Column(IsPrimary = true)] public uint FacturaNo {
			get{ return this.dx; }
			set{ if (this.dx != value){ this.dx = value; this.OnPropertyChanged("FacturaNo");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private uint dx = 0;

		/// <summary>
		/// Anulado is a tinyint(1) flag held as sbyte and starts at 0.
		/// </summary>
		[JsonProperty,Column(DbType = "tinyint(1)")] public sbyte Anulado {
			get{ return this.dy; }
			set{ if (this.dy != value){ this.dy = value; this.OnPropertyChanged("Anulado");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private sbyte dy = 0;

		/// <summary>
		/// 支票金额
		/// </summary>
		[JsonProperty,Column(DbType = "decimal(15,4)")] public decimal Cheque {
			get{ return this.dz; }
			set{ if (!decimal.Equals(this.dz, value)){ this.dz = value; this.OnPropertyChanged("Cheque");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private decimal dz = 0.0000m;

		/// <summary>
		/// 客户的ID编号。
		/// </summary>
		[JsonProperty] public uint ClienteID {
			get{ return this.ea; }
			set{ if (this.ea != value){ this.ea = value; this.OnPropertyChanged("ClienteID");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private uint ea = 0;

		/// <summary>
		/// 收款时间。
		/// </summary>
		[JsonProperty,Column(DbType = "datetime", InsertValueSql = "'0000-00-00 00:00:00'")] public DateTime CobrarTiempo {
			get{ return this.eb; }
			set{ if (!DateTime.Equals(this.eb, value)){ this.eb = value; this.OnPropertyChanged("CobrarTiempo");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private DateTime eb;

		/// <summary>
		/// CobrarTipo is a tinyint(4) held as sbyte, so only -128 to 127 fit.
		/// </summary>
		[JsonProperty,Column(DbType = "tinyint(4)")] public sbyte CobrarTipo {
			get{ return this.ec; }
			set{ if (this.ec != value){ this.ec = value; this.OnPropertyChanged("CobrarTipo");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private sbyte ec = 0;

		[JsonProperty] public short Comensales {
			get{ return this.ed; }
			set{ if (this.ed != value){ this.ed = value; this.OnPropertyChanged("Comensales");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private short ed = 0;

		/// <summary>
		/// 发票折扣%
		/// </summary>
		[JsonProperty,Column(DbType = "float(5,2)")] public float Descuento {
			get{ return this.ee; }
			set{ if (this.ee != value){ this.ee = value; this.OnPropertyChanged("Descuento");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private float ee = 0;

		/// <summary>
		/// 折扣金额。
		/// </summary>
		[JsonProperty,Column(DbType = "decimal(15,4)")] public decimal DescuentoDirecto {
			get{ return this.ef; }
			set{ if (!decimal.Equals(this.ef, value)){ this.ef = value; this.OnPropertyChanged("DescuentoDirecto");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private decimal ef = 0.0000m;

		/// <summary>
		/// 现金金额
		/// </summary>
		[JsonProperty,Column(DbType = "decimal(15,4)")] public decimal Efectivo {
			get{ return this.eg; }
			set{ if (!decimal.Equals(this.eg, value)){ this.eg = value; this.OnPropertyChanged("Efectivo");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private decimal eg = 0.0000m;

		[JsonProperty] public short EmpleadoID {
			get{ return this.eh; }
			set{ if (this.eh != value){ this.eh = value; this.OnPropertyChanged("EmpleadoID");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private short eh = 0;

		/// <summary>
		/// 发票开始日期
		/// </summary>
		[JsonProperty,Column(DbType = "date", InsertValueSql = "0000-00-00")] public DateTime Fecha {
			get{ return this.ei; }
			set{ if (!DateTime.Equals(this.ei, value)){ this.ei = value; this.OnPropertyChanged("Fecha");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private DateTime ei;

		/// <summary>
		/// 发票开始时间
		/// </summary>
		[JsonProperty,Column(DbType = "datetime", InsertValueSql = "'0000-00-00 00:00:00'")] public DateTime FechaEntrada {
			get{ return this.ej; }
			set{ if (!DateTime.Equals(this.ej, value)){ this.ej = value; this.OnPropertyChanged("FechaEntrada");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private DateTime ej;

		/// <summary>
		/// 发票哈希
		/// </summary>
		[JsonProperty,Column(IsNullable = false)] public string Hash {
			get{ return this.ek; }
			set{ if (!string.Equals(this.ek, value, StringComparison.Ordinal)){ this.ek = value; this.OnPropertyChanged("Hash");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private string ek;

		/// <summary>
		/// 此发票最后一次打印的时间。
		/// </summary>
		[JsonProperty,Column(DbType = "datetime", InsertValueSql = "'0000-00-00 00:00:00'")] public DateTime ImprimirTiempo {
			get{ return this.el; }
			set{ if (!DateTime.Equals(this.el, value)){ this.el = value; this.OnPropertyChanged("ImprimirTiempo");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private DateTime el;

		[JsonProperty] public uint LiquidacionNo {
			get{ return this.em; }
			set{ if (this.em != value){ this.em = value; this.OnPropertyChanged("LiquidacionNo");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private uint em = 0;

		/// <summary>
		/// 发票桌号编号
		/// </summary>
		[JsonProperty] public int MesaNo {
			get{ return this.en; }
			set{ if (this.en != value){ this.en = value; this.OnPropertyChanged("MesaNo");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private int en = 0;

		/// <summary>
		/// 操作员是谁。
		/// </summary>
		[JsonProperty,Column(StringLength = 40, IsNullable = false)] public string Modificador {
			get{ return this.eo; }
			set{ if (!string.Equals(this.eo, value, StringComparison.Ordinal)){ this.eo = value; this.OnPropertyChanged("Modificador");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private string eo;

		/// <summary>
		/// StringLength -1 maps to a column with no length limit, and unlike the other strings this
		/// one may be null.
		/// </summary>
		[JsonProperty,Column(StringLength = -1)] public string Observacion {
			get{ return this.ep; }
			set{ if (!string.Equals(this.ep, value, StringComparison.Ordinal)){ this.ep = value; this.OnPropertyChanged("Observacion");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private string ep;

		[JsonProperty,Column(StringLength = 16, IsNullable = false)] public string OrdenadorNombre {
			get{ return this.eq; }
			set{ if (!string.Equals(this.eq, value, StringComparison.Ordinal)){ this.eq = value; this.OnPropertyChanged("OrdenadorNombre");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private string eq;

		/// <summary>
		/// 其他。
		/// </summary>
		[JsonProperty,Column(DbType = "decimal(15,4)")] public decimal Otro {
			get{ return this.er; }
			set{ if (!decimal.Equals(this.er, value)){ this.er = value; this.OnPropertyChanged("Otro");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private decimal er = 0.0000m;

		/// <summary>
		/// PrecioIncluidoIVA alone starts at -1 instead of 0, so a new invoice can be told apart
		/// from one explicitly set to 0.
		/// </summary>
		[JsonProperty,Column(DbType = "tinyint(1)")] public sbyte PrecioIncluidoIVA {
			get{ return this.es; }
			set{ if (this.es != value){ this.es = value; this.OnPropertyChanged("PrecioIncluidoIVA");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private sbyte es = -1;

		/// <summary>
		/// 价格编码
		/// 此发票中，使用的价格编码.
		/// </summary>
		[JsonProperty] public ushort PrecioUsado {
			get{ return this.et; }
			set{ if (this.et != value){ this.et = value; this.OnPropertyChanged("PrecioUsado");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private ushort et = 0;

		/// <summary>
		/// 包厢编号
		/// </summary>
		[JsonProperty] public int SalonID {
			get{ return this.eu; }
			set{ if (this.eu != value){ this.eu = value; this.OnPropertyChanged("SalonID");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private int eu = 0;

		/// <summary>
		/// 加价%
		/// </summary>
		[JsonProperty,Column(DbType = "float(5,2)")] public float Suplemento {
			get{ return this.ev; }
			set{ if (this.ev != value){ this.ev = value; this.OnPropertyChanged("Suplemento");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private float ev = 0;

		/// <summary>
		/// 信用卡金额
		/// </summary>
		[JsonProperty,Column(DbType = "decimal(15,4)")] public decimal Tarjeta {
			get{ return this.ew; }
			set{ if (!decimal.Equals(this.ew, value)){ this.ew = value; this.OnPropertyChanged("Tarjeta");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private decimal ew = 0.0000m;

		[JsonProperty] public uint TicketNo {
			get{ return this.ex; }
			set{ if (this.ex != value){ this.ex = value; this.OnPropertyChanged("TicketNo");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private uint ex = 0;

		/// <summary>
		/// 发票总额
		/// </summary>
		[JsonProperty,Column(DbType = "decimal(15,4)")] public decimal Total {
			get{ return this.ey; }
			set{ if (!decimal.Equals(this.ey, value)){ this.ey = value; this.OnPropertyChanged("Total");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private decimal ey = 0.0000m;
	}
}
