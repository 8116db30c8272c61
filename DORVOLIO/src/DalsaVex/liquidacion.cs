/*
 * Maps one row of the liquidacion table, keyed by LiquidacionNo, to an object that raises change
 * notifications and serializes to JSON. Every setter compares the new value with its backing field
 * using a type-specific equality, returns when they match, and otherwise stores the value and
 * calls the inherited OnPropertyChanged with the property's name. The monetary fields are
 * independent: no setter recalculates Total or any other field from the rest. The Column
 * attributes fix the SQL types that FreeSql uses for each value.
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

    /// <summary>
    /// Only members marked JsonProperty are serialized. DisableSyncStructure stops FreeSql from
    /// creating or altering this table from the class.
    /// </summary>
    [JsonObject(MemberSerialization.OptIn)]
    [FreeSql.DataAnnotations.Table(DisableSyncStructure = true)]
    public class liquidacion : DataTableBase
    {
        /// <summary>
        /// Decimal fields start at zero, the DateTime fields at DateTime.MinValue and Observacion
        /// at null. None of these initial values raises a notification.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private uint liquidacionNo = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal cheque = 0.0000M;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal descuentoDirecto = 0.0000M;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal efectivo = 0.0000M;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime fecha;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string observacion;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal otro = 0.0000M;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal tarjeta = 0.0000M;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime tiempo;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal total = 0.0000M;

        /// <summary>
        /// LiquidacionNo is the primary key FreeSql uses to find the row on update or delete. Its
        /// uint type rules out negative numbers.
        /// </summary>
        [JsonProperty]
        [Column(IsPrimary = true)]
        public uint LiquidacionNo
        {
            get
            {
                return this.liquidacionNo;
            }
            set
            {
                if (this.liquidacionNo == value)
                {
                    return;
                }
                this.liquidacionNo = value;
                this.OnPropertyChanged("LiquidacionNo");
            }
        }
        /// <summary>
        /// decimal(16,4) leaves 12 integer digits, so the column holds up to 999999999999.9999. The
        /// same column type is used for DescuentoDirecto, Efectivo, Otro, Tarjeta and Total.
        /// </summary>
        [JsonProperty]
        [Column(DbType = "decimal(16,4)")]
        public decimal Cheque
        {
            get
            {
                return this.cheque;
            }
            set
            {
                // decimal.Equals compares numeric value, so 10.50M and 10.5M count as equal and
                // raise no notification.
                if (decimal.Equals(this.cheque, value))
                {
                    return;
                }
                this.cheque = value;
                this.OnPropertyChanged("Cheque");
            }
        }
        [JsonProperty]
        [Column(DbType = "decimal(16,4)")]
        public decimal DescuentoDirecto
        {
            get
            {
                return this.descuentoDirecto;
            }
            set
            {
                if (decimal.Equals(this.descuentoDirecto, value))
                {
                    return;
                }
                this.descuentoDirecto = value;
                this.OnPropertyChanged("DescuentoDirecto");
            }
        }
        [JsonProperty]
        [Column(DbType = "decimal(16,4)")]
        public decimal Efectivo
        {
            get
            {
                return this.efectivo;
            }
            set
            {
                if (decimal.Equals(this.efectivo, value))
                {
                    return;
                }
                this.efectivo = value;
                this.OnPropertyChanged("Efectivo");
            }
        }
        /// <summary>
        /// On insert, FreeSql uses the InsertValueSql text for this column instead of the Fecha
        /// value. The date type keeps no time of day.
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
                // DateTime.Equals compares ticks only, so values that differ just in Kind count as
                // equal.
                if (DateTime.Equals(this.fecha, value))
                {
                    return;
                }
                this.fecha = value;
                this.OnPropertyChanged("Fecha");
            }
        }
        /// <summary>
        /// Observacion is declared NOT NULL in the column, but its backing field starts as null.
        /// </summary>
        [JsonProperty]
        [Column(IsNullable = false)]
        public string Observacion
        {
            get
            {
                return this.observacion;
            }
            set
            {
                if (string.Equals(this.observacion, value, StringComparison.Ordinal))
                {
                    return;
                }
                this.observacion = value;
                this.OnPropertyChanged("Observacion");
            }
        }
        [JsonProperty]
        [Column(DbType = "decimal(16,4)")]
        public decimal Otro
        {
            get
            {
                return this.otro;
            }
            set
            {
                if (decimal.Equals(this.otro, value))
                {
                    return;
                }
                this.otro = value;
                this.OnPropertyChanged("Otro");
            }
        }
        [JsonProperty]
        [Column(DbType = "decimal(16,4)")]
        public decimal Tarjeta
        {
            get
            {
                return this.tarjeta;
            }
            set
            {
                if (decimal.Equals(this.tarjeta, value))
                {
                    return;
                }
                this.tarjeta = value;
                this.OnPropertyChanged("Tarjeta");
            }
        }
        /// <summary>
        /// Unlike Fecha, Tiempo uses a datetime column, which keeps the time of day along with the
        /// date.
        /// </summary>
        [JsonProperty]
        [Column(DbType = "datetime")]
        public DateTime Tiempo
        {
            get
            {
                return this.tiempo;
            }
            set
            {
                // Any difference in ticks counts as a change here, even one finer than what the
                // datetime column keeps.
                if (DateTime.Equals(this.tiempo, value))
                {
                    return;
                }
                this.tiempo = value;
                this.OnPropertyChanged("Tiempo");
            }
        }
        /// <summary>
        /// Total is stored as its own value; it is not summed from Cheque, Efectivo, Tarjeta or
        /// Otro.
        /// </summary>
        [JsonProperty]
        [Column(DbType = "decimal(16,4)")]
        public decimal Total
        {
            get
            {
                return this.total;
            }
            set
            {
                // The early return skips the notification when the same total is assigned again.
                if (decimal.Equals(this.total, value))
                {
                    return;
                }
                this.total = value;
                this.OnPropertyChanged("Total");
            }
        }
    }
}
