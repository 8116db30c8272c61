/*
 * Maps a row of codes, names, comment, quantity, price, tax, discount and order numbers to a
 * FreeSql entity that also serializes to JSON. Each public property wraps a private field and
 * raises OnPropertyChanged from DataTableBase only when the new value differs, so assigning the
 * same value again stays silent. DisableSyncStructure keeps FreeSql from changing the table schema
 * from this class.
 */
using DORVOLIO.Models.Dto;
using Newtonsoft.Json;
using System;
using System.Diagnostics;
using FreeSql.DataAnnotations;
namespace DalsaVex
{
	/// <summary>
	/// With OptIn, a new property is left out of JSON unless it also carries JsonProperty.
	/// </summary>
	[JsonObject(MemberSerialization.OptIn)]
	[Table(DisableSyncStructure = true)]
	public class extraplato : DataTableBase{
		[JsonProperty] public int Cantidad {
			get{ return this.cantidad; }
			// The field is stored before the event is raised, so handlers that read Cantidad
			// already see the new value.
			set{ if (this.cantidad != value){ this.cantidad = value; this.OnPropertyChanged("Cantidad");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private int cantidad = 0;

		/// <summary>
		/// The column is limited to 8 characters and declared NOT NULL, while the backing field
		/// starts as null.
		/// </summary>
		[JsonProperty,Column(StringLength = 8, IsNullable = false)] public string Codigo {
			get{ return this.codigo; }
			// Ordinal comparison is case-sensitive, so changing "ab" to "AB" counts as a change
			// and raises the event.
			set{ if (!string.Equals(this.codigo, value, StringComparison.Ordinal)){ this.codigo = value; this.OnPropertyChanged("Codigo");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private string codigo;

		[JsonProperty,Column(IsNullable = false)] public string Comentario {
			get{ return this.comentario; }
			set{ if (!string.Equals(this.comentario, value, StringComparison.Ordinal)){ this.comentario = value; this.OnPropertyChanged("Comentario");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private string comentario;

		/// <summary>
		/// A float(5,2) column holds five digits with two after the point, so the largest value is
		/// 999.99.
		/// </summary>
		[JsonProperty,Column(DbType = "float(5,2)")] public float Descuento {
			get{ return this.descuento; }
			// A NaN never equals itself under !=, so assigning NaN raises the event on every
			// assignment.
			set{ if (this.descuento != value){ this.descuento = value; this.OnPropertyChanged("Descuento");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private float descuento = 0;

		[JsonProperty] public uint ExtraNo {
			get{ return this.extraNo; }
			set{ if (this.extraNo != value){ this.extraNo = value; this.OnPropertyChanged("ExtraNo");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private uint extraNo = 0;

		/// <summary>
		/// 附属餐品的IVA。
		/// </summary>
		[JsonProperty,Column(DbType = "float(5,2)")] public float IVA {
			get{ return this.iVA; }
			set{ if (this.iVA != value){ this.iVA = value; this.OnPropertyChanged("IVA");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private float iVA = 0;

		[JsonProperty,Column(StringLength = 8, IsNullable = false)] public string MenuID {
			get{ return this.menuID; }
			set{ if (!string.Equals(this.menuID, value, StringComparison.Ordinal)){ this.menuID = value; this.OnPropertyChanged("MenuID");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private string menuID;

		/// <summary>
		/// 附属餐品名称（中文）
		/// </summary>
		[JsonProperty,Column(StringLength = 80, IsNullable = false)] public string NombreCN {
			get{ return this.nombreCN; }
			set{ if (!string.Equals(this.nombreCN, value, StringComparison.Ordinal)){ this.nombreCN = value; this.OnPropertyChanged("NombreCN");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private string nombreCN;

		/// <summary>
		/// 附属餐品名称（西班牙语）
		/// </summary>
		[JsonProperty,Column(StringLength = 80, IsNullable = false)] public string NombreES {
			get{ return this.nombreES; }
			set{ if (!string.Equals(this.nombreES, value, StringComparison.Ordinal)){ this.nombreES = value; this.OnPropertyChanged("NombreES");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private string nombreES;

		[JsonProperty] public uint OrdenNo {
			get{ return this.ordenNo; }
			set{ if (this.ordenNo != value){ this.ordenNo = value; this.OnPropertyChanged("OrdenNo");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private uint ordenNo = 0;

		/// <summary>
		/// Unlike the unsigned counters ExtraNo and OrdenNo, this short can hold negative values.
		/// </summary>
		[JsonProperty] public short PlatoOrden {
			get{ return this.platoOrden; }
			set{ if (this.platoOrden != value){ this.platoOrden = value; this.OnPropertyChanged("PlatoOrden");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private short platoOrden = 0;

		/// <summary>
		/// 附属餐品价格
		/// </summary>
		[JsonProperty,Column(DbType = "decimal(13,4)")] public decimal Precio {
			// A decimal(13,4) column allows nine digits before the point and four after, as in
			// 123456789.1234.
			get{ return this.precio; }
			// decimal.Equals compares numeric value, so replacing 1.5m with 1.5000m raises nothing
			// even though the scale differs.
			set{ if (!decimal.Equals(this.precio, value)){ this.precio = value; this.OnPropertyChanged("Precio");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private decimal precio = 0.0000m;

		/// <summary>
		/// In tinyint(1) the 1 is only a display width, so the column still accepts the full sbyte
		/// range of -128 to 127.
		/// </summary>
		[JsonProperty,Column(DbType = "tinyint(1)")] public sbyte SerRegalo {
			get{ return this.serRegalo; }
			set{ if (this.serRegalo != value){ this.serRegalo = value; this.OnPropertyChanged("SerRegalo");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private sbyte serRegalo = 0;
	}
}
