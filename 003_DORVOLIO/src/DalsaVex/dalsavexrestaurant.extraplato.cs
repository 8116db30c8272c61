using DORVOLIO.Models.Dto;
using Newtonsoft.Json;
using System;
using System.Diagnostics;
using FreeSql.DataAnnotations;
namespace DalsaVex
{
	/// <summary>
	/// Only properties marked JsonProperty are serialized, and DisableSyncStructure stops FreeSql
	/// from creating or altering the existing table to match this class.
	/// </summary>
	[JsonObject(MemberSerialization.OptIn)]
	[Table(DisableSyncStructure = true)]
	public class extraplato : DataTableBase{
		/// <summary>
		/// Each setter raises OnPropertyChanged only when the value really changes, so assigning
		/// the same value again never sends a notification.
		/// </summary>
		[JsonProperty] public int Cantidad {
			get{ return this.dj; }
			set{ if (this.dj != value){ this.dj = value; this.OnPropertyChanged("Cantidad");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private int dj = 0;

		/// <summary>
		/// Strings are compared ordinally, so a change in letter case alone still counts as a
		/// change and is notified.
		/// </summary>
		[JsonProperty,Column(StringLength = 8, IsNullable = false)] public string Codigo {
			get{ return this.dk; }
			set{ if (!string.Equals(this.dk, value, StringComparison.Ordinal)){ this.dk = value; this.OnPropertyChanged("Codigo");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private string dk;

		[JsonProperty,Column(IsNullable = false)] public string Comentario {
			get{ return this.dl; }
			set{ if (!string.Equals(this.dl, value, StringComparison.Ordinal)){ this.dl = value; this.OnPropertyChanged("Comentario");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private string dl;

		/// <summary>
		/// Stored as float(5,2), so the database keeps at most 5 digits with 2 decimals; a value
		/// such as 12.345 is rounded to 12.35 when saved.
		/// </summary>
		[JsonProperty,Column(DbType = "float(5,2)")] public float Descuento {
			get{ return this.dm; }
			set{ if (this.dm != value){ this.dm = value; this.OnPropertyChanged("Descuento");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private float dm = 0;

		[JsonProperty] public uint ExtraNo {
			get{ return this.dn; }
			set{ if (this.dn != value){ this.dn = value; this.OnPropertyChanged("ExtraNo");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private uint dn = 0;

		/// <summary>
		/// 附属餐品的IVA。
		/// </summary>
		[JsonProperty,Column(DbType = "float(5,2)")] public float IVA {
			get{ return this.dp; }
			set{ if (this.dp != value){ this.dp = value; this.OnPropertyChanged("IVA");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private float dp = 0;

		[JsonProperty,Column(StringLength = 8, IsNullable = false)] public string MenuID {
			get{ return this.dq; }
			set{ if (!string.Equals(this.dq, value, StringComparison.Ordinal)){ this.dq = value; this.OnPropertyChanged("MenuID");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private string dq;

		/// <summary>
		/// 附属餐品名称（中文）
		/// </summary>
		[JsonProperty,Column(StringLength = 80, IsNullable = false)] public string NombreCN {
			get{ return this.dr; }
			set{ if (!string.Equals(this.dr, value, StringComparison.Ordinal)){ this.dr = value; this.OnPropertyChanged("NombreCN");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private string dr;

		/// <summary>
		/// 附属餐品名称（西班牙语）
		/// </summary>
		[JsonProperty,Column(StringLength = 80, IsNullable = false)] public string NombreES {
			get{ return this.ds; }
			set{ if (!string.Equals(this.ds, value, StringComparison.Ordinal)){ this.ds = value; this.OnPropertyChanged("NombreES");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private string ds;

		[JsonProperty] public uint OrdenNo {
			get{ return this.dt; }
			set{ if (this.dt != value){ this.dt = value; this.OnPropertyChanged("OrdenNo");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private uint dt = 0;

		/// <summary>
		/// A short, so values above 32767 cannot be held here.
		/// </summary>
		[JsonProperty] public short PlatoOrden {
			get{ return this.du; }
			set{ if (this.du != value){ this.du = value; this.OnPropertyChanged("PlatoOrden");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private short du = 0;

		/// <summary>
		/// 附属餐品价格
		/// </summary>
		[JsonProperty,Column(DbType = "decimal(13,4)")] public decimal Precio {
			get{ return this.dv; }
			set{ if (!decimal.Equals(this.dv, value)){ this.dv = value; this.OnPropertyChanged("Precio");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private decimal dv = 0.0000m;

		/// <summary>
		/// A tinyint(1) flag held as sbyte, where 0 is the default; it is not a bool, so any value
		/// from -128 to 127 can be set.
		/// </summary>
		[JsonProperty,Column(DbType = "tinyint(1)")] public sbyte SerRegalo {
			get{ return this.dw; }
			set{ if (this.dw != value){ this.dw = value; this.OnPropertyChanged("SerRegalo");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private sbyte dw = 0;
	}
}
