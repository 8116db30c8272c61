/*
 * Holds one row of the facturaivatotal table as an object that raises change notifications.
 * Because the Table attribute gives no name, the table is named after the class. Every setter
 * compares the incoming value with its field and returns when they are equal; otherwise it stores
 * the value and calls the inherited OnPropertyChanged with the property name. The money amounts
 * use decimal columns with four fractional digits, while the IVA column is a float.
 */
namespace DalsaVex
{
    using DORVOLIO.Models.Dto;
    using Newtonsoft.Json;
    using System;
    using System.Diagnostics;
    using System.Diagnostics.CodeAnalysis;
    using System.Runtime.CompilerServices;
    using FreeSql.DataAnnotations;

    [JsonObject(MemberSerialization.OptIn)]
    [FreeSql.DataAnnotations.Table(DisableSyncStructure = true)]
    public class facturaivatotal : DataTableBase
    {
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal baseImponible = 0.0000M;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private uint facturaNo = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime fecha;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal importeIVA = 0.0000M;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private float iva = 0F;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal subTotal = 0.0000M;

        /// <summary>
        /// decimal(14,4) allows 14 digits with 4 after the point, which leaves 10 integer digits,
        /// so the largest storable value is 9999999999.9999.
        /// </summary>
        [JsonProperty]
        [Column(DbType = "decimal(14,4)")]
        public decimal BaseImponible
        {
            get
            {
                return this.baseImponible;
            }
            set
            {
                // decimal.Equals compares numeric value, not scale, so setting 1.00M over 1.0M
                // counts as equal and raises no notification.
                if (decimal.Equals(this.baseImponible, value))
                {
                    return;
                }
                this.baseImponible = value;
                this.OnPropertyChanged("BaseImponible");
            }
        }
        [JsonProperty]
        public uint FacturaNo
        {
            get
            {
                return this.facturaNo;
            }
            set
            {
                if (this.facturaNo == value)
                {
                    return;
                }
                this.facturaNo = value;
                this.OnPropertyChanged("FacturaNo");
            }
        }
        /// <summary>
        /// On insert, FreeSql writes the InsertValueSql text into this column instead of the Fecha
        /// value. The date column type also stores no time of day.
        /// </summary>
        [JsonProperty]
        [Column(DbType = "date", InsertValueSql = "0000-00-00")]
        public DateTime Fecha
        {
            get
            {
                return this.fecha;
            }
            set
            {
                // DateTime.Equals compares ticks only, so two values that differ only in Kind
                // count as equal and raise no notification.
                if (DateTime.Equals(this.fecha, value))
                {
                    return;
                }
                this.fecha = value;
                this.OnPropertyChanged("Fecha");
            }
        }
        /// <summary>
        /// decimal(12,4) leaves 8 integer digits, two fewer than BaseImponible and SubTotal have.
        /// </summary>
        [JsonProperty]
        [Column(DbType = "decimal(12,4)")]
        public decimal ImporteIVA
        {
            get
            {
                return this.importeIVA;
            }
            set
            {
                if (decimal.Equals(this.importeIVA, value))
                {
                    return;
                }
                this.importeIVA = value;
                this.OnPropertyChanged("ImporteIVA");
            }
        }
        
        [JsonProperty]
        [Column(DbType = "float(5,2)")]
        public float IVA
        {
            get
            {
                return this.iva;
            }
            set
            {
                // NaN never equals itself, so assigning NaN always raises the notification, even
                // when the field already holds NaN.
                if (this.iva == value)
                {
                    return;
                }
                this.iva = value;
                this.OnPropertyChanged("IVA");
            }
        }    
        
        [JsonProperty]
        [Column(DbType = "decimal(14,4)")]
        public decimal SubTotal
        {
            get
            {
                return this.subTotal;
            }
            set
            {
                if (decimal.Equals(this.subTotal, value))
                {
                    return;
                }
                this.subTotal = value;
                this.OnPropertyChanged("SubTotal");
            }
        }
    }
}
