using DORVOLIO.Models.Dto;
using Newtonsoft.Json;
using System;
using System.Diagnostics;
using FreeSql.DataAnnotations;
namespace DalsaVex
{
	/// <summary>
	/// One record per business day; the table already exists and is not changed by FreeSql.
	/// </summary>
	[JsonObject(MemberSerialization.OptIn)]
	[Table(DisableSyncStructure = true)]
	public class facturadiariolista : DataTableBase{
		/// <summary>
		/// The date is the primary key, so each day can appear only once; the time part is dropped
		/// on save.
		/// </summary>
		[JsonProperty,Column(DbType = "date", IsPrimary = true)] public DateTime Fecha {
			get{ return this.ez; }
			set{ if (!DateTime.Equals(this.ez, value)){ this.ez = value; this.OnPropertyChanged("Fecha");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private DateTime ez;

		[JsonProperty] public uint FacturaDiarioListaNo {
			get{ return this.fa; }
			set{ if (this.fa != value){ this.fa = value; this.OnPropertyChanged("FacturaDiarioListaNo");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private uint fa = 0;
	}
}
