/*
 * Maps one row linking a diary date to a list number, with Fecha as the only primary key. Both
 * setters skip equal values and otherwise call OnPropertyChanged with the property name. Only
 * JsonProperty members serialize.
 */
using DORVOLIO.Models.Dto;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using System;
using System.Diagnostics;

namespace DalsaVex
{
    /// <summary>Relación entre los tickets y el diario (lista) que contiene.</summary>
    [JsonObject(MemberSerialization.OptIn)]
    [Table(DisableSyncStructure = true)]
    public class extradiariolista : DataTableBase
    {
        /// <summary>Fecha del diario (lista), PrimaryKey</summary>
        [Column(DbType = "date", IsPrimary = true)]
        [JsonProperty]
        public DateTime Fecha { get { return _fecha; } set { if (System.DateTime.Equals(_fecha, value)) return; _fecha = value; OnPropertyChanged("Fecha"); } }
        /// <summary>
        /// As the only key column, the date alone identifies a row for the mapper.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private DateTime _fecha = default(DateTime);

        /// <summary>Número del diario (lista)</summary>
        [JsonProperty]
        public uint ExtraDiarioListaNo { get { return _extraDiarioListaNo; } set { if (_extraDiarioListaNo == value) return; _extraDiarioListaNo = value; OnPropertyChanged("ExtraDiarioListaNo"); } }
        /// <summary>
        /// Not a key. It uses plain equality, so reassigning the same number raises nothing.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private uint _extraDiarioListaNo = 0;

    }
}
