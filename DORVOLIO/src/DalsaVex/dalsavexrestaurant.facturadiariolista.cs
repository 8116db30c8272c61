/*
 * Maps one unsigned counter per date to a FreeSql entity keyed by that date, with opt-in JSON and
 * change notification through DataTableBase.
 */
using DORVOLIO.Models.Dto;
using Newtonsoft.Json;
using System;
using System.Diagnostics;
using FreeSql.DataAnnotations;
namespace DalsaVex
{
	[JsonObject(MemberSerialization.OptIn)]
	[Table(DisableSyncStructure = true)]
	public class facturadiariolista : DataTableBase{
		[JsonProperty,Column(DbType = "date", IsPrimary = true)] public DateTime Fecha {
			get{ return this.fecha; }
			// DateTime.Equals compares ticks, so changing only the time of day raises the event,
			// although the date column keeps just the day.
			set{ if (!DateTime.Equals(this.fecha, value)){ this.fecha = value; this.OnPropertyChanged("Fecha");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private DateTime fecha;

		[JsonProperty] public uint FacturaDiarioListaNo {
			get{ return this.facturaDiarioListaNo; }
			set{ if (this.facturaDiarioListaNo != value){ this.facturaDiarioListaNo = value; this.OnPropertyChanged("FacturaDiarioListaNo");}}}
			[DebuggerBrowsable(DebuggerBrowsableState.Never)]
        		private uint facturaDiarioListaNo = 0;
	}
}
