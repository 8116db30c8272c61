/*
 * Maps one invoice row of an existing table to an object that FreeSql can read and write and
 * Newtonsoft.Json can serialize. Every property follows one pattern: the getter returns a private
 * backing field, and the setter compares the new value with the stored one, then stores it and
 * calls the inherited OnPropertyChanged with the property's own name only when they differ. Column
 * attributes fix the database types, lengths and nullability, while the C# types set the ranges
 * the object itself can hold. No property validates, trims or converts its input, and no value is
 * derived from another.
 */
using DORVOLIO.Models.Dto;
using Newtonsoft.Json;
using System;
using System.Diagnostics;
using FreeSql.DataAnnotations;
namespace DalsaVex
{
	/// <summary>
	/// With OptIn, only members marked JsonProperty are serialized; each public property here
	/// carries it, so all of them appear in JSON and none of the backing fields do.
	/// </summary>
	[JsonObject(MemberSerialization.OptIn)]
	[Table(DisableSyncStructure = true)]
	public class factura : DataTableBase{
		/// <summary>
		/// FacturaNo is the primary key, so two invoices cannot share the same number.
		/// </summary>
		[JsonProperty,Column(IsPrimary = true)] public uint FacturaNo {
			get{ return this.facturaNo; }
			// Assigning the number the invoice already has leaves the field alone and raises no
			// notification.
			set{ if (this.facturaNo != value){ this.facturaNo = value; this.OnPropertyChanged("FacturaNo");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private uint facturaNo = 0;

		/// <summary>
		/// Anulado is a tinyint(1) flag held as sbyte and starts at 0.
		/// </summary>
		[JsonProperty,Column(DbType = "tinyint(1)")] public sbyte Anulado {
			get{ return this.anulado; }
			set{ if (this.anulado != value){ this.anulado = value; this.OnPropertyChanged("Anulado");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private sbyte anulado = 0;

		/// <summary>
		/// 支票金额
		/// </summary>
		[JsonProperty,Column(DbType = "decimal(15,4)")] public decimal Cheque {
			get{ return this.cheque; }
			// decimal.Equals compares numeric value and ignores scale, so setting 5.0000m after 5m
			// counts as no change and raises nothing. The decimal(15,4) column keeps up to 11
			// integer digits and 4 decimals.
			set{ if (!decimal.Equals(this.cheque, value)){ this.cheque = value; this.OnPropertyChanged("Cheque");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private decimal cheque = 0.0000m;

		/// <summary>
		/// 客户的ID编号。
		/// </summary>
		[JsonProperty] public uint ClienteID {
			get{ return this.clienteID; }
			set{ if (this.clienteID != value){ this.clienteID = value; this.OnPropertyChanged("ClienteID");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private uint clienteID = 0;

		/// <summary>
		/// 收款时间。
		/// </summary>
		[JsonProperty,Column(DbType = "datetime", InsertValueSql = "'0000-00-00 00:00:00'")] public DateTime CobrarTiempo {
			get{ return this.cobrarTiempo; }
			// DateTime.Equals compares ticks only and ignores Kind, so a Utc value with the same
			// ticks as the stored Local value raises no notification. Until assigned, the field
			// holds DateTime.MinValue; the InsertValueSql literal is what FreeSql puts in this
			// column on insert.
			set{ if (!DateTime.Equals(this.cobrarTiempo, value)){ this.cobrarTiempo = value; this.OnPropertyChanged("CobrarTiempo");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private DateTime cobrarTiempo;

		/// <summary>
		/// CobrarTipo is a tinyint(4) held as sbyte, so only -128 to 127 fit.
		/// </summary>
		[JsonProperty,Column(DbType = "tinyint(4)")] public sbyte CobrarTipo {
			get{ return this.cobrarTipo; }
			// The setter accepts any sbyte value, including negatives.
			set{ if (this.cobrarTipo != value){ this.cobrarTipo = value; this.OnPropertyChanged("CobrarTipo");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private sbyte cobrarTipo = 0;

		/// <summary>
		/// A short that the setter never checks, so any value from -32768 to 32767, negatives
		/// included, is stored as given.
		/// </summary>
		[JsonProperty] public short Comensales {
			get{ return this.comensales; }
			set{ if (this.comensales != value){ this.comensales = value; this.OnPropertyChanged("Comensales");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private short comensales = 0;

		/// <summary>
		/// 发票折扣%
		/// </summary>
		[JsonProperty,Column(DbType = "float(5,2)")] public float Descuento {
			get{ return this.descuento; }
			// Floats are compared with !=, so NaN never equals itself: assigning NaN again stores
			// it again and raises a notification each time.
			set{ if (this.descuento != value){ this.descuento = value; this.OnPropertyChanged("Descuento");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private float descuento = 0;

		/// <summary>
		/// 折扣金额。
		/// </summary>
		[JsonProperty,Column(DbType = "decimal(15,4)")] public decimal DescuentoDirecto {
			get{ return this.descuentoDirecto; }
			// Holds an amount in decimal(15,4), apart from the percentage in Descuento; this class
			// never converts one into the other.
			set{ if (!decimal.Equals(this.descuentoDirecto, value)){ this.descuentoDirecto = value; this.OnPropertyChanged("DescuentoDirecto");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private decimal descuentoDirecto = 0.0000m;

		/// <summary>
		/// 现金金额
		/// </summary>
		[JsonProperty,Column(DbType = "decimal(15,4)")] public decimal Efectivo {
			get{ return this.efectivo; }
			set{ if (!decimal.Equals(this.efectivo, value)){ this.efectivo = value; this.OnPropertyChanged("Efectivo");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private decimal efectivo = 0.0000m;

		/// <summary>
		/// A short, so employee IDs above 32767 cannot be held here.
		/// </summary>
		[JsonProperty] public short EmpleadoID {
			get{ return this.empleadoID; }
			set{ if (this.empleadoID != value){ this.empleadoID = value; this.OnPropertyChanged("EmpleadoID");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private short empleadoID = 0;

		/// <summary>
		/// 发票开始日期
		/// </summary>
		[JsonProperty,Column(DbType = "date", InsertValueSql = "0000-00-00")] public DateTime Fecha {
			get{ return this.fecha; }
			// Fecha and FechaEntrada are separate fields, and setting one never updates the other.
			set{ if (!DateTime.Equals(this.fecha, value)){ this.fecha = value; this.OnPropertyChanged("Fecha");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private DateTime fecha;

		/// <summary>
		/// 发票开始时间
		/// </summary>
		[JsonProperty,Column(DbType = "datetime", InsertValueSql = "'0000-00-00 00:00:00'")] public DateTime FechaEntrada {
			get{ return this.fechaEntrada; }
			set{ if (!DateTime.Equals(this.fechaEntrada, value)){ this.fechaEntrada = value; this.OnPropertyChanged("FechaEntrada");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private DateTime fechaEntrada;

		/// <summary>
		/// 发票哈希
		/// </summary>
		[JsonProperty,Column(IsNullable = false)] public string Hash {
			get{ return this.hash; }
			// string.Equals with two nulls returns true, so null to null raises nothing, while
			// null to an empty string counts as a change. The column is not nullable, yet the
			// field starts null until set.
			set{ if (!string.Equals(this.hash, value, StringComparison.Ordinal)){ this.hash = value; this.OnPropertyChanged("Hash");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private string hash;

		/// <summary>
		/// 此发票最后一次打印的时间。
		/// </summary>
		[JsonProperty,Column(DbType = "datetime", InsertValueSql = "'0000-00-00 00:00:00'")] public DateTime ImprimirTiempo {
			get{ return this.imprimirTiempo; }
			set{ if (!DateTime.Equals(this.imprimirTiempo, value)){ this.imprimirTiempo = value; this.OnPropertyChanged("ImprimirTiempo");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private DateTime imprimirTiempo;

		/// <summary>
		/// A uint, so a negative number cannot be held; the default 0 is indistinguishable from an
		/// explicit 0.
		/// </summary>
		[JsonProperty] public uint LiquidacionNo {
			get{ return this.liquidacionNo; }
			set{ if (this.liquidacionNo != value){ this.liquidacionNo = value; this.OnPropertyChanged("LiquidacionNo");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private uint liquidacionNo = 0;

		/// <summary>
		/// 发票桌号编号
		/// </summary>
		[JsonProperty] public int MesaNo {
			// An int with no range check.
			get{ return this.mesaNo; }
			set{ if (this.mesaNo != value){ this.mesaNo = value; this.OnPropertyChanged("MesaNo");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private int mesaNo = 0;

		/// <summary>
		/// 操作员是谁。
		/// </summary>
		[JsonProperty,Column(StringLength = 40, IsNullable = false)] public string Modificador {
			get{ return this.modificador; }
			// The 40-character limit lives only on the column; the setter accepts longer strings
			// as they are.
			set{ if (!string.Equals(this.modificador, value, StringComparison.Ordinal)){ this.modificador = value; this.OnPropertyChanged("Modificador");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private string modificador;

		/// <summary>
		/// StringLength -1 maps to a column with no length limit, and unlike the other strings this
		/// one may be null.
		/// </summary>
		[JsonProperty,Column(StringLength = -1)] public string Observacion {
			get{ return this.observacion; }
			set{ if (!string.Equals(this.observacion, value, StringComparison.Ordinal)){ this.observacion = value; this.OnPropertyChanged("Observacion");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private string observacion;

		/// <summary>
		/// Limited to 16 characters at the column only; the setter neither trims nor truncates.
		/// </summary>
		[JsonProperty,Column(StringLength = 16, IsNullable = false)] public string OrdenadorNombre {
			get{ return this.ordenadorNombre; }
			set{ if (!string.Equals(this.ordenadorNombre, value, StringComparison.Ordinal)){ this.ordenadorNombre = value; this.OnPropertyChanged("OrdenadorNombre");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private string ordenadorNombre;

		/// <summary>
		/// 其他。
		/// </summary>
		[JsonProperty,Column(DbType = "decimal(15,4)")] public decimal Otro {
			get{ return this.otro; }
			set{ if (!decimal.Equals(this.otro, value)){ this.otro = value; this.OnPropertyChanged("Otro");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private decimal otro = 0.0000m;

		/// <summary>
		/// PrecioIncluidoIVA alone starts at -1 instead of 0, so a new invoice can be told apart
		/// from one explicitly set to 0.
		/// </summary>
		[JsonProperty,Column(DbType = "tinyint(1)")] public sbyte PrecioIncluidoIVA {
			get{ return this.precioIncluidoIVA; }
			// The comparison treats -1 as an ordinary value, so setting it to -1 on a new object
			// raises nothing.
			set{ if (this.precioIncluidoIVA != value){ this.precioIncluidoIVA = value; this.OnPropertyChanged("PrecioIncluidoIVA");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private sbyte precioIncluidoIVA = -1;

		/// <summary>
		/// 价格编码
		/// 此发票中，使用的价格编码.
		/// </summary>
		[JsonProperty] public ushort PrecioUsado {
			// A ushort, so any code from 0 to 65535 can be held.
			get{ return this.precioUsado; }
			set{ if (this.precioUsado != value){ this.precioUsado = value; this.OnPropertyChanged("PrecioUsado");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private ushort precioUsado = 0;

		/// <summary>
		/// 包厢编号
		/// </summary>
		[JsonProperty] public int SalonID {
			get{ return this.salonID; }
			set{ if (this.salonID != value){ this.salonID = value; this.OnPropertyChanged("SalonID");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private int salonID = 0;

		/// <summary>
		/// 加价%
		/// </summary>
		[JsonProperty,Column(DbType = "float(5,2)")] public float Suplemento {
			get{ return this.suplemento; }
			// Compared like Descuento, with the same NaN behaviour, and stored as float(5,2).
			set{ if (this.suplemento != value){ this.suplemento = value; this.OnPropertyChanged("Suplemento");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private float suplemento = 0;

		/// <summary>
		/// 信用卡金额
		/// </summary>
		[JsonProperty,Column(DbType = "decimal(15,4)")] public decimal Tarjeta {
			get{ return this.tarjeta; }
			set{ if (!decimal.Equals(this.tarjeta, value)){ this.tarjeta = value; this.OnPropertyChanged("Tarjeta");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private decimal tarjeta = 0.0000m;

		/// <summary>
		/// A uint held separately from FacturaNo; this class sets no relation between the two.
		/// </summary>
		[JsonProperty] public uint TicketNo {
			get{ return this.ticketNo; }
			set{ if (this.ticketNo != value){ this.ticketNo = value; this.OnPropertyChanged("TicketNo");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private uint ticketNo = 0;

		/// <summary>
		/// 发票总额
		/// </summary>
		[JsonProperty,Column(DbType = "decimal(15,4)")] public decimal Total {
			get{ return this.total; }
			// Total is stored as assigned; this class never sums Efectivo, Tarjeta, Cheque, Otro
			// or the discounts into it, so any code changing those must set Total itself.
			set{ if (!decimal.Equals(this.total, value)){ this.total = value; this.OnPropertyChanged("Total");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private decimal total = 0.0000m;
	}
}
