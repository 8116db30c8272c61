/*
 * Maps one row of the menuclase table to an object that raises change notifications and that
 * Newtonsoft.Json and FreeSql both work with. Each public property wraps a private field. Its
 * setter returns early when the new value equals the stored one; otherwise it stores the value and
 * calls the inherited OnPropertyChanged with the property's name, so notification fires only on a
 * real change. Only members marked JsonProperty are serialized. The Column attributes give FreeSql
 * the key, SQL types, lengths and nullability it uses when reading and writing rows.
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
    /// OptIn keeps the private fields, and any inherited member without JsonProperty, out of the
    /// JSON. DisableSyncStructure stops FreeSql from creating or altering this table from the
    /// class, so the column attributes have to agree with the table as it already exists.
    /// </summary>
    [JsonObject(MemberSerialization.OptIn)]
    [FreeSql.DataAnnotations.Table(Name = "menuclase", DisableSyncStructure = true)]
    public class Menuclase : DataTableBase
    {
        /// <summary>
        /// Backing fields are hidden in the debugger so only the properties show. Their
        /// initializers set a new object's defaults before any setter runs, so those defaults raise
        /// no notification.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short claseID = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private sbyte bloqueado = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private sbyte contarStock = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private float descuento = 0F;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private byte[] dibujo = null;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string dibujoMD5;
        /// <summary>
        /// A new instance starts with IVAID at 1, not 0, so a row inserted without setting it still
        /// carries 1.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private ushort ivaID = 1;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string nombreCN;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string nombreES;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string observacion;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int ordenNo = 0;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short padreID = 0;

        /// <summary>
        /// ClaseID is the primary key, which FreeSql uses to locate this row when an entity is
        /// updated or deleted.
        /// </summary>
        [JsonProperty]
        [Column(IsPrimary = true)]
        public short ClaseID
        {
            get
            {
                return this.claseID;
            }
            set
            {
                // The early return stops repeated assignments of the same value, such as
                // re-binding or deserializing an unchanged row, from raising change notifications.
                if (this.claseID == value)
                {
                    return;
                }
                this.claseID = value;
                this.OnPropertyChanged("ClaseID");
            }
        }
        /// <summary>
        /// A tinyint(1) column is read into an sbyte, so the property can hold any value from -128
        /// to 127, not only 0 and 1.
        /// </summary>
        [JsonProperty]
        [Column(DbType = "tinyint(1)")]
        public sbyte Bloqueado
        {
            get
            {
                return this.bloqueado;
            }
            set
            {
                if (this.bloqueado == value)
                {
                    return;
                }
                this.bloqueado = value;
                this.OnPropertyChanged("Bloqueado");
            }
        }
        [JsonProperty]
        [Column(DbType = "tinyint(1)")]
        public sbyte ContarStock
        {
            get
            {
                return this.contarStock;
            }
            set
            {
                if (this.contarStock == value)
                {
                    return;
                }
                this.contarStock = value;
                this.OnPropertyChanged("ContarStock");
            }
        }
        /// <summary>
        /// float(5,2) keeps five digits, two of them after the point, so values up to 999.99 fit
        /// and 12.345 is stored rounded to 12.35.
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
                if (this.descuento == value)
                {
                    return;
                }
                this.descuento = value;
                this.OnPropertyChanged("Descuento");
            }
        }
        [JsonProperty]
        [Column(DbType = "longblob")]
        public byte[] Dibujo
        {
            get
            {
                return this.dibujo;
            }
            set
            {
                // object.Equals on two arrays compares references, not contents. Assigning a new
                // array with the same bytes still raises the notification, while changing bytes
                // inside the current array raises none.
                if (object.Equals(this.dibujo, value))
                {
                    return;
                }
                this.dibujo = value;
                this.OnPropertyChanged("Dibujo");
            }
        }
        /// <summary>
        /// StringLength 40 sizes the column to 40 characters, and IsNullable false declares it NOT
        /// NULL, although the backing field starts as null.
        /// </summary>
        [JsonProperty]
        [Column(StringLength = 40, IsNullable = false)]
        public string DibujoMD5
        {
            get
            {
                return this.dibujoMD5;
            }
            set
            {
                // The ordinal comparison is case-sensitive and treats null as equal to null:
                // setting "a" over "A" raises a notification, but setting null over null does not.
                if (string.Equals(this.dibujoMD5, value, StringComparison.Ordinal))
                {
                    return;
                }
                this.dibujoMD5 = value;
                this.OnPropertyChanged("DibujoMD5");
            }
        }
        /// <summary>
        /// IVAID, OrdenNo and PadreID carry no Column attribute, so FreeSql maps each by its
        /// property name, using its default column type for the C# type.
        /// </summary>
        [JsonProperty]
        public ushort IVAID
        {
            get
            {
                return this.ivaID;
            }
            set
            {
                if (this.ivaID == value)
                {
                    return;
                }
                this.ivaID = value;
                this.OnPropertyChanged("IVAID");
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
        public int OrdenNo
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
        public short PadreID
        {
            get
            {
                return this.padreID;
            }
            set
            {
                if (this.padreID == value)
                {
                    return;
                }
                this.padreID = value;
                this.OnPropertyChanged("PadreID");
            }
        }
    }
}
