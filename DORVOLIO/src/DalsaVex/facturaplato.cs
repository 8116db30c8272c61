/*
 * Represents one row of the facturaplato table, named after the class, as an object that raises
 * change notifications and serializes to JSON. Each property's setter compares the new value with
 * its private field, returns on equality, and otherwise stores it and calls the inherited
 * OnPropertyChanged with the property's name. Strings are compared ordinally, decimals by value
 * and floats with ==, which decides when a notification fires. The Column attributes give FreeSql
 * sizes, SQL types and NOT NULL flags; properties without one are mapped by name with default
 * types.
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
    /// OptIn serializes only the JsonProperty members. DisableSyncStructure keeps FreeSql from
    /// creating or changing this table to match the class.
    /// </summary>
    [JsonObject(MemberSerialization.OptIn)]
    [FreeSql.DataAnnotations.Table(DisableSyncStructure = true)]
    public class facturaplato : DataTableBase
    {
        /// <summary>
        /// Numeric fields start at zero and string fields start as null. These initial values are
        /// set directly and raise no notification.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int cantidad = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string codigo;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string comentario;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private float descuento = 0F;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private uint facturaNo = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private float iva = 0F;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string menuID;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string nombreCN;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string nombreES;
        /// <summary>
        /// OrdenNo is a uint here, so it cannot go below zero, while PlatoOrden is a short ranging
        /// from -32768 to 32767.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private uint ordenNo = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short platoOrden = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal precio = 0.0000M;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private sbyte serRegalo = 0;

        /// <summary>
        /// Cantidad has no Column attribute, so FreeSql maps it by name. Its int type allows
        /// negative quantities.
        /// </summary>
        [JsonProperty]
        public int Cantidad
        {
            get
            {
                return this.cantidad;
            }
            set
            {
                // The equality check returns before the store, so the notification is raised only
                // when the value actually changes.
                if (this.cantidad == value)
                {
                    return;
                }
                this.cantidad = value;
                this.OnPropertyChanged("Cantidad");
            }
        }
        /// <summary>
        /// Codigo and MenuID are both sized to 8 characters and declared NOT NULL, even though
        /// their fields start as null.
        /// </summary>
        [JsonProperty]
        [Column(StringLength = 8, IsNullable = false)]
        public string Codigo
        {
            get
            {
                return this.codigo;
            }
            set
            {
                // The ordinal comparison is case-sensitive and treats two nulls as equal, so "ab"
                // over "AB" notifies but null over null does not.
                if (string.Equals(this.codigo, value, StringComparison.Ordinal))
                {
                    return;
                }
                this.codigo = value;
                this.OnPropertyChanged("Codigo");
            }
        }
        [JsonProperty]
        [Column(IsNullable = false)]
        public string Comentario
        {
            get
            {
                return this.comentario;
            }
            set
            {
                if (string.Equals(this.comentario, value, StringComparison.Ordinal))
                {
                    return;
                }
                this.comentario = value;
                this.OnPropertyChanged("Comentario");
            }
        }
        /// <summary>
        /// float(5,2) keeps two decimal places, with values up to 999.99, so 7.125 is stored
        /// rounded to 7.13.
        /// </summary>
        [JsonProperty]
        [Column(DbType = "float(5,2)")]
        public float Descuento
        {
            get
            {
                return this.descuento;
            }
            set
            {
                // The == comparison on floats means NaN never matches the stored value, so
                // assigning NaN always raises the notification.
                if (this.descuento == value)
                {
                    return;
                }
                this.descuento = value;
                this.OnPropertyChanged("Descuento");
            }
        }
        /// <summary>
        /// FacturaNo has the same name and uint type as facturaivatotal.FacturaNo and is mapped by
        /// name without a Column attribute.
        /// </summary>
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
        /// IVA uses the same float(5,2) column type as Descuento.
        /// </summary>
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
                if (this.iva == value)
                {
                    return;
                }
                this.iva = value;
                this.OnPropertyChanged("IVA");
            }
        }
        [JsonProperty]
        [Column(StringLength = 8, IsNullable = false)]
        public string MenuID
        {
            get
            {
                return this.menuID;
            }
            set
            {
                if (string.Equals(this.menuID, value, StringComparison.Ordinal))
                {
                    return;
                }
                this.menuID = value;
                this.OnPropertyChanged("MenuID");
            }
        }
        [JsonProperty]
        [Column(StringLength = 80, IsNullable = false)]
        public string NombreCN
        {
            get
            {
                return this.nombreCN;
            }
            set
            {
                if (string.Equals(this.nombreCN, value, StringComparison.Ordinal))
                {
                    return;
                }
                this.nombreCN = value;
                this.OnPropertyChanged("NombreCN");
            }
        }
        [JsonProperty]
        [Column(StringLength = 80, IsNullable = false)]
        public string NombreES
        {
            get
            {
                return this.nombreES;
            }
            set
            {
                if (string.Equals(this.nombreES, value, StringComparison.Ordinal))
                {
                    return;
                }
                this.nombreES = value;
                this.OnPropertyChanged("NombreES");
            }
        }
        [JsonProperty]
        public uint OrdenNo
        {
            get
            {
                return this.ordenNo;
            }
            set
            {
                if (this.ordenNo == value)
                {
                    return;
                }
                this.ordenNo = value;
                this.OnPropertyChanged("OrdenNo");
            }
        }
        [JsonProperty]
        public short PlatoOrden
        {
            get
            {
                return this.platoOrden;
            }
            set
            {
                if (this.platoOrden == value)
                {
                    return;
                }
                this.platoOrden = value;
                this.OnPropertyChanged("PlatoOrden");
            }
        }
        /// <summary>
        /// decimal(13,4) leaves 9 integer digits, so 123456789.1234 fits but 1234567890 does not.
        /// </summary>
        [JsonProperty]
        [Column(DbType = "decimal(13,4)")]
        public decimal Precio
        {
            get
            {
                return this.precio;
            }
            set
            {
                // decimal.Equals compares numeric value, so a change in scale alone, such as 5.0M
                // to 5.00M, raises no notification.
                if (decimal.Equals(this.precio, value))
                {
                    return;
                }
                this.precio = value;
                this.OnPropertyChanged("Precio");
            }
        }
        /// <summary>
        /// SerRegalo is a tinyint(1) read into an sbyte, so it can hold any value from -128 to 127.
        /// </summary>
        [JsonProperty]
        [Column(DbType = "tinyint(1)")]
        public sbyte SerRegalo
        {
            get
            {
                return this.serRegalo;
            }
            set
            {
                if (this.serRegalo == value)
                {
                    return;
                }
                this.serRegalo = value;
                this.OnPropertyChanged("SerRegalo");
            }
        }
    }
}
