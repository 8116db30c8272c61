/*
 * Maps one VAT breakdown row for a ticket: base amount, rate percentage, tax amount and subtotal,
 * plus the ticket number and operating date. Setters follow the same pattern as the ticket class:
 * they skip equal values, and otherwise store the value and call OnPropertyChanged. No member
 * computes one figure from another, so ImporteIVA and SubTotal hold whatever is assigned.
 */
using DORVOLIO.Models.Dto;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using System;
using System.Diagnostics;

namespace DalsaVex
{
    /// <summary>Clase para el desglose del total del ticket en base imponible, IVA e IVAImporte por cada ticket.</summary>
    [JsonObject(MemberSerialization.OptIn)]
    [Table(DisableSyncStructure = true)]
    public class extraivatotal : DataTableBase
    {
        /// <summary>Base imponible.</summary>
        [Column(DbType = "decimal(14,4)")]
        [JsonProperty]
        public decimal BaseImponible { get { return _baseImponible; } set { if (System.Decimal.Equals(_baseImponible, value)) return; _baseImponible = value; OnPropertyChanged("BaseImponible"); } }
        /// <summary>
        /// decimal(14,4) allows 10 integer digits, one fewer than the ticket's decimal(15,4)
        /// amounts.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private decimal _baseImponible = new decimal(0, 0, 0, false, 4);

        /// <summary>ID del ticket</summary>
        [JsonProperty]
        public uint ExtraNo { get { return _extraNo; } set { if (_extraNo == value) return; _extraNo = value; OnPropertyChanged("ExtraNo"); } }
        /// <summary>
        /// Refers to a ticket number, but no relation is declared here. It carries no IsPrimary, so
        /// this class declares no primary key at all.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private uint _extraNo = 0;

        /// <summary>Fecha operativa del ticket.</summary>
        [Column(DbType = "date", InsertValueSql = "0000-00-00")]
        [JsonProperty]
        public DateTime Fecha { get { return _fecha; } set { if (System.DateTime.Equals(_fecha, value)) return; _fecha = value; OnPropertyChanged("Fecha"); } }
        /// <summary>
        /// Inserted with the InsertValueSql literal, not the field value.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private DateTime _fecha = default(DateTime);

        /// <summary>Importe del IVA aplicado.</summary>
        [Column(DbType = "decimal(12,4)")]
        [JsonProperty]
        public decimal ImporteIVA { get { return _importeIVA; } set { if (System.Decimal.Equals(_importeIVA, value)) return; _importeIVA = value; OnPropertyChanged("ImporteIVA"); } }
        /// <summary>
        /// decimal(12,4) leaves 8 integer digits, so the limit is 99999999.9999, narrower than
        /// BaseImponible.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private decimal _importeIVA = new decimal(0, 0, 0, false, 4);

        /// <summary>Porcentaje del IVA aplicado.</summary>
        [Column(DbType = "float(5,2)")]
        [JsonProperty]
        public float IVA { get { return _iva; } set { if (_iva == value) return; _iva = value; OnPropertyChanged("IVA"); } }
        /// <summary>
        /// float(5,2), with the same 999.99 ceiling as the ticket's rates.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private float _iva = 0f;

        /// <summary>Subtotal = Base imponible + impuesto (IVA).</summary>
        [Column(DbType = "decimal(14,4)")]
        [JsonProperty]
        public decimal SubTotal { get { return _subTotal; } set { if (System.Decimal.Equals(_subTotal, value)) return; _subTotal = value; OnPropertyChanged("SubTotal"); } }
        /// <summary>
        /// The summary's sum is not enforced. With BaseImponible 100.0000 and ImporteIVA 21.0000,
        /// SubTotal holds 121.0000 only if the caller assigns it.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private decimal _subTotal = new decimal(0, 0, 0, false, 4);

    }
}
