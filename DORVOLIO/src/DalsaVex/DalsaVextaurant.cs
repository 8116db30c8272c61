/*
 * Defines two row types, trabajo and trabajoplato, that map onto database tables through FreeSql
 * attributes and serialize with Json.NET. trabajo is keyed by TicketNo, and trabajoplato carries a
 * TicketNo of the same uint type. Every public property has a private backing field and follows
 * one pattern: the setter returns early when the new value equals the stored one, and otherwise
 * stores it and calls OnPropertyChanged with the property's name. Column attributes set database
 * types, lengths and insert-time SQL. The setters themselves check no range or length.
 */
using DORVOLIO.Models.Dto;
using Newtonsoft.Json;
using System;
using System.Diagnostics;

namespace DalsaVex
{
    #region trabajo - DalsaVextaurant.trabajo



    /// <summary>
    /// Under OptIn, Json.NET serializes only members marked [JsonProperty], and every public
    /// property here carries it. DisableSyncStructure stops FreeSql from creating or altering the
    /// table from this class, so the column attributes shape generated SQL but not the table's
    /// structure.
    /// </summary>
    [JsonObject(MemberSerialization.OptIn)]
    [FreeSql.DataAnnotations.Table(DisableSyncStructure = true)]
    public class trabajo : DataTableBase
    {
        #region trabajo - OnPropertyChanged
        #region Fields
                        
        /// <summary>
        /// The attribute hides each backing field from the debugger's variable views so only the
        /// properties show. The explicit initializers equal the type defaults in value, except for
        /// _precioIncluidoIVA.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private uint _ticketNo = 0U;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private sbyte _anulado = 0;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private uint _clienteID = 0U;

        /// <summary>
        /// With no initializer this DateTime starts as DateTime.MinValue, as do the other
        /// non-nullable date fields.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime _cobrarTiempo;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short _comensales = 0;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private float _descuento = 0F;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short _empleadoID = 0;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int _facturaNo = 0;

        /// <summary>
        /// This is the only nullable date field here, so FacturaTiempo can be left null rather than
        /// holding a placeholder date.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime? _facturaTiempo = default(DateTime?);

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime _fecha;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime _fechaEntrada;

        /// <summary>
        /// String fields start null, and the setters accept null like any other value.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _hash;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private sbyte _imprimido = 0;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime _imprimirTiempo;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int _mesaNo = 0;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _modificador;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _observacion;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _ordenadorNombre;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int _ordenNoPorFecha = 0;

        /// <summary>
        /// Starts at -1 rather than 0. A new instance therefore differs from one explicitly set to
        /// 0, and the first assignment of 0 raises a change notification.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private sbyte _precioIncluidoIVA = -1;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private ushort _precioUsado = 0;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int _salonID = 0;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private float _suplemento = 0F;

        /// <summary>
        /// 0.0000M carries a scale of four, matching the column's four fractional digits, so an
        /// untouched Total formats as 0.0000.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal _total = 0.0000M;
        #endregion
        #endregion

        #region Properties
        /// <summary>
        /// FreeSql treats this as the primary key and uses it to find the row when an entity is
        /// updated or deleted.
        /// </summary>
        [JsonProperty]
        [FreeSql.DataAnnotations.Column(IsPrimary = true)]
        public uint TicketNo
        {
            get
            {
                return _ticketNo;
            }
            set
            {
                // The early return limits notifications to real changes. Assigning 5 to a TicketNo
                // that is already 5 raises nothing; assigning 6 stores 6 first and then notifies,
                // so handlers that read the property see the new value.
                if ((_ticketNo == value))
                    return;
                _ticketNo = value;
                // The name is a literal string. Renaming the property without changing this
                // literal makes notifications name a member that no longer exists.
                this.OnPropertyChanged("TicketNo");
            }
        }

        /// <summary>
        /// tinyint(1) in MySQL and sbyte here both span -128 to 127; the (1) is only a display
        /// width, and nothing limits the property to 0 and 1.
        /// </summary>
        [JsonProperty]
        [FreeSql.DataAnnotations.Column(DbType = "tinyint(1)")]
        public sbyte Anulado
        {
            get
            {
                return _anulado;
            }
            set
            {
                if ((_anulado == value))
                    return;
                _anulado = value;
                this.OnPropertyChanged("Anulado");
            }
        }

        [JsonProperty]
        public uint ClienteID
        {
            get
            {
                return _clienteID;
            }
            set
            {
                if ((_clienteID == value))
                    return;
                _clienteID = value;
                this.OnPropertyChanged("ClienteID");
            }
        }

        /// <summary>
        /// On insert, FreeSql uses this SQL literal for the column in place of the property value.
        /// The same holds for Fecha, FechaEntrada and ImprimirTiempo.
        /// </summary>
        [JsonProperty]
        [FreeSql.DataAnnotations.Column(DbType = "datetime", InsertValueSql = "'0000-00-00 00:00:00'")]
        public DateTime CobrarTiempo
        {
            get
            {
                return _cobrarTiempo;
            }
            set
            {
                // DateTime equality compares ticks only. A value that differs just in Kind, local
                // versus UTC, counts as unchanged and raises no notification.
                if ((_cobrarTiempo == value))
                    return;
                _cobrarTiempo = value;
                this.OnPropertyChanged("CobrarTiempo");
            }
        }

        /// <summary>
        /// A short allows up to 32767, and negative counts pass unchecked.
        /// </summary>
        [JsonProperty]
        public short Comensales
        {
            get
            {
                return _comensales;
            }
            set
            {
                if ((_comensales == value))
                    return;
                _comensales = value;
                this.OnPropertyChanged("Comensales");
            }
        }

        /// <summary>
        /// float(5,2) gives the column three integer digits and two fractional digits, a range of
        /// -999.99 to 999.99.
        /// </summary>
        [JsonProperty]
        [FreeSql.DataAnnotations.Column(DbType = "float(5,2)")]
        public float Descuento
        {
            get
            {
                return _descuento;
            }
            set
            {
                // Float comparison is exact. NaN never equals itself, so assigning NaN passes this
                // check and notifies every time, even when the field already holds NaN.
                if ((_descuento == value))
                    return;
                _descuento = value;
                this.OnPropertyChanged("Descuento");
            }
        }

        [JsonProperty]
        public short EmpleadoID
        {
            get
            {
                return _empleadoID;
            }
            set
            {
                if ((_empleadoID == value))
                    return;
                _empleadoID = value;
                this.OnPropertyChanged("EmpleadoID");
            }
        }

        [JsonProperty]
        public int FacturaNo
        {
            get
            {
                return _facturaNo;
            }
            set
            {
                if ((_facturaNo == value))
                    return;
                _facturaNo = value;
                this.OnPropertyChanged("FacturaNo");
            }
        }

        /// <summary>
        /// Unlike the other date columns this has no InsertValueSql, so the property value, null
        /// included, is what gets inserted.
        /// </summary>
        [JsonProperty]
        [FreeSql.DataAnnotations.Column(DbType = "datetime")]
        public DateTime? FacturaTiempo
        {
            get
            {
                return _facturaTiempo;
            }
            set
            {
                // Lifted equality treats two nulls as equal and null against any date as
                // different. Clearing a set date therefore notifies once, and clearing it again
                // notifies nothing.
                if ((_facturaTiempo == value))
                    return;
                _facturaTiempo = value;
                this.OnPropertyChanged("FacturaTiempo");
            }
        }

        [JsonProperty]
        [FreeSql.DataAnnotations.Column(DbType = "datetime", InsertValueSql = "'0000-00-00 00:00:00'")]
        public DateTime Fecha
        {
            get
            {
                return _fecha;
            }
            set
            {
                if ((_fecha == value))
                    return;
                _fecha = value;
                this.OnPropertyChanged("Fecha");
            }
        }

        [JsonProperty]
        [FreeSql.DataAnnotations.Column(DbType = "datetime", InsertValueSql = "'0000-00-00 00:00:00'")]
        public DateTime FechaEntrada
        {
            get
            {
                return _fechaEntrada;
            }
            set
            {
                if ((_fechaEntrada == value))
                    return;
                _fechaEntrada = value;
                this.OnPropertyChanged("FechaEntrada");
            }
        }

        /// <summary>
        /// The column is declared non-nullable and gives no length.
        /// </summary>
        [JsonProperty]
        [FreeSql.DataAnnotations.Column(IsNullable = false)]
        public string Hash
        {
            get
            {
                return _hash;
            }
            set
            {
                // String == compares content ordinally. Assigning an equal string from a different
                // instance raises no notification, while a change in case alone does.
                if ((_hash == value))
                    return;
                _hash = value;
                this.OnPropertyChanged("Hash");
            }
        }

        [JsonProperty]
        [FreeSql.DataAnnotations.Column(DbType = "tinyint(1)")]
        public sbyte Imprimido
        {
            get
            {
                return _imprimido;
            }
            set
            {
                if ((_imprimido == value))
                    return;
                _imprimido = value;
                this.OnPropertyChanged("Imprimido");
            }
        }

        [JsonProperty]
        [FreeSql.DataAnnotations.Column(DbType = "datetime", InsertValueSql = "'0000-00-00 00:00:00'")]
        public DateTime ImprimirTiempo
        {
            get
            {
                return _imprimirTiempo;
            }
            set
            {
                if ((_imprimirTiempo == value))
                    return;
                _imprimirTiempo = value;
                this.OnPropertyChanged("ImprimirTiempo");
            }
        }

        [JsonProperty]
        public int MesaNo
        {
            get
            {
                return _mesaNo;
            }
            set
            {
                if ((_mesaNo == value))
                    return;
                _mesaNo = value;
                this.OnPropertyChanged("MesaNo");
            }
        }

        /// <summary>
        /// The 40-character length is column metadata only. The setter stores a string of any
        /// length unchanged.
        /// </summary>
        [JsonProperty]
        [FreeSql.DataAnnotations.Column(StringLength = 40, IsNullable = false)]
        public string Modificador
        {
            get
            {
                return _modificador;
            }
            set
            {
                if ((_modificador == value))
                    return;
                _modificador = value;
                this.OnPropertyChanged("Modificador");
            }
        }

        /// <summary>
        /// A StringLength of -1 makes FreeSql map the column to an unbounded text type instead of a
        /// sized varchar.
        /// </summary>
        [JsonProperty]
        [FreeSql.DataAnnotations.Column(StringLength = -1)]
        public string Observacion
        {
            get
            {
                return _observacion;
            }
            set
            {
                if ((_observacion == value))
                    return;
                _observacion = value;
                this.OnPropertyChanged("Observacion");
            }
        }

        /// <summary>
        /// The column attribute sets 16 characters, but as with Modificador the setter neither
        /// trims nor checks.
        /// </summary>
        [JsonProperty]
        [FreeSql.DataAnnotations.Column(StringLength = 16, IsNullable = false)]
        public string OrdenadorNombre
        {
            get
            {
                return _ordenadorNombre;
            }
            set
            {
                if ((_ordenadorNombre == value))
                    return;
                _ordenadorNombre = value;
                this.OnPropertyChanged("OrdenadorNombre");
            }
        }

        [JsonProperty]
        public int OrdenNoPorFecha
        {
            get
            {
                return _ordenNoPorFecha;
            }
            set
            {
                if ((_ordenNoPorFecha == value))
                    return;
                _ordenNoPorFecha = value;
                this.OnPropertyChanged("OrdenNoPorFecha");
            }
        }

        /// <summary>
        /// Like Anulado and Imprimido, this is a one-byte signed column. Here the field starts at
        /// -1, so both 0 and 1 count as changes on a fresh instance.
        /// </summary>
        [JsonProperty]
        [FreeSql.DataAnnotations.Column(DbType = "tinyint(1)")]
        public sbyte PrecioIncluidoIVA
        {
            get
            {
                return _precioIncluidoIVA;
            }
            set
            {
                if ((_precioIncluidoIVA == value))
                    return;
                _precioIncluidoIVA = value;
                this.OnPropertyChanged("PrecioIncluidoIVA");
            }
        }

        /// <summary>
        /// ushort keeps the value between 0 and 65535, and a negative number cannot be assigned
        /// without a cast.
        /// </summary>
        [JsonProperty]
        public ushort PrecioUsado
        {
            get
            {
                return _precioUsado;
            }
            set
            {
                if ((_precioUsado == value))
                    return;
                _precioUsado = value;
                this.OnPropertyChanged("PrecioUsado");
            }
        }

        [JsonProperty]
        public int SalonID
        {
            get
            {
                return _salonID;
            }
            set
            {
                if ((_salonID == value))
                    return;
                _salonID = value;
                this.OnPropertyChanged("SalonID");
            }
        }

        /// <summary>
        /// Same float(5,2) mapping and exact float comparison as Descuento.
        /// </summary>
        [JsonProperty]
        [FreeSql.DataAnnotations.Column(DbType = "float(5,2)")]
        public float Suplemento
        {
            get
            {
                return _suplemento;
            }
            set
            {
                if ((_suplemento == value))
                    return;
                _suplemento = value;
                this.OnPropertyChanged("Suplemento");
            }
        }

        /// <summary>
        /// decimal(15,4) leaves eleven integer digits, so the column holds at most
        /// 99,999,999,999.9999.
        /// </summary>
        [JsonProperty]
        [FreeSql.DataAnnotations.Column(DbType = "decimal(15,4)")]
        public decimal Total
        {
            get
            {
                return _total;
            }
            set
            {
                // Decimal equality ignores scale. Setting 1.00M when 1.0M is stored counts as no
                // change, so the field keeps the scale of 1.0M and no notification fires.
                if ((_total == value))
                    return;
                _total = value;
                this.OnPropertyChanged("Total");
            }
        }
        #endregion
    }
    #endregion

    #region trabajoplato - DalsaVextaurant.trabajoplato



    /// <summary>
    /// Uses the same serialization and table settings as trabajo, but no property here is marked
    /// IsPrimary. Its TicketNo has the same uint type as trabajo's key, though no attribute in this
    /// class declares a relation.
    /// </summary>
    [JsonObject(MemberSerialization.OptIn)]
    [FreeSql.DataAnnotations.Table(DisableSyncStructure = true)]
    public class trabajoplato : DataTableBase
    {
        #region trabajoplato - OnPropertyChanged
        #region Fields
                        
        /// <summary>
        /// These initializers match the type defaults; the string fields start null.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int _cantidad = 0;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _codigo;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _comentario;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private float _descuento = 0F;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private float _iva = 0F;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _menuID;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _nombreCN;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _nombreES;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private uint _ordenNo = 0U;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private short _platoOrden = 0;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal _precio = 0.0000M;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private sbyte _serRegalo = 0;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private uint _ticketNo = 0U;
        #endregion
        #endregion

        #region Properties
        /// <summary>
        /// An int quantity with no range check: zero and negative values are stored and notified
        /// like any other.
        /// </summary>
        [JsonProperty]
        public int Cantidad
        {
            get
            {
                return _cantidad;
            }
            set
            {
                if ((_cantidad == value))
                    return;
                _cantidad = value;
                this.OnPropertyChanged("Cantidad");
            }
        }

        /// <summary>
        /// The column attribute limits Codigo to 8 characters and marks it non-nullable; the setter
        /// enforces neither.
        /// </summary>
        [JsonProperty]
        [FreeSql.DataAnnotations.Column(StringLength = 8, IsNullable = false)]
        public string Codigo
        {
            get
            {
                return _codigo;
            }
            set
            {
                if ((_codigo == value))
                    return;
                _codigo = value;
                this.OnPropertyChanged("Codigo");
            }
        }

        /// <summary>
        /// Non-nullable with no length given, like Hash in trabajo.
        /// </summary>
        [JsonProperty]
        [FreeSql.DataAnnotations.Column(IsNullable = false)]
        public string Comentario
        {
            get
            {
                return _comentario;
            }
            set
            {
                if ((_comentario == value))
                    return;
                _comentario = value;
                this.OnPropertyChanged("Comentario");
            }
        }

        /// <summary>
        /// Maps Descuento to float(5,2) with exact comparison, as Descuento does in trabajo.
        /// </summary>
        [JsonProperty]
        [FreeSql.DataAnnotations.Column(DbType = "float(5,2)")]
        public float Descuento
        {
            get
            {
                return _descuento;
            }
            set
            {
                if ((_descuento == value))
                    return;
                _descuento = value;
                this.OnPropertyChanged("Descuento");
            }
        }

        /// <summary>
        /// float(5,2) again, so a value like 21.00 fits the column but 1000.00 does not.
        /// </summary>
        [JsonProperty]
        [FreeSql.DataAnnotations.Column(DbType = "float(5,2)")]
        public float IVA
        {
            get
            {
                return _iva;
            }
            set
            {
                if ((_iva == value))
                    return;
                _iva = value;
                this.OnPropertyChanged("IVA");
            }
        }

        /// <summary>
        /// Held as an 8-character string, not a number, so "01" and "1" are different values and
        /// switching between them notifies.
        /// </summary>
        [JsonProperty]
        [FreeSql.DataAnnotations.Column(StringLength = 8, IsNullable = false)]
        public string MenuID
        {
            get
            {
                return _menuID;
            }
            set
            {
                if ((_menuID == value))
                    return;
                _menuID = value;
                this.OnPropertyChanged("MenuID");
            }
        }

        /// <summary>
        /// NombreCN and NombreES each allow 80 characters in the column and are non-nullable.
        /// </summary>
        [JsonProperty]
        [FreeSql.DataAnnotations.Column(StringLength = 80, IsNullable = false)]
        public string NombreCN
        {
            get
            {
                return _nombreCN;
            }
            set
            {
                if ((_nombreCN == value))
                    return;
                _nombreCN = value;
                this.OnPropertyChanged("NombreCN");
            }
        }

        [JsonProperty]
        [FreeSql.DataAnnotations.Column(StringLength = 80, IsNullable = false)]
        public string NombreES
        {
            get
            {
                return _nombreES;
            }
            set
            {
                if ((_nombreES == value))
                    return;
                _nombreES = value;
                this.OnPropertyChanged("NombreES");
            }
        }

        /// <summary>
        /// OrdenNo is unsigned, so it cannot hold a negative value, and the field starts at 0.
        /// </summary>
        [JsonProperty]
        public uint OrdenNo
        {
            get
            {
                return _ordenNo;
            }
            set
            {
                if ((_ordenNo == value))
                    return;
                _ordenNo = value;
                this.OnPropertyChanged("OrdenNo");
            }
        }

        /// <summary>
        /// A short position value ranging from -32768 to 32767.
        /// </summary>
        [JsonProperty]
        public short PlatoOrden
        {
            get
            {
                return _platoOrden;
            }
            set
            {
                if ((_platoOrden == value))
                    return;
                _platoOrden = value;
                this.OnPropertyChanged("PlatoOrden");
            }
        }

        /// <summary>
        /// decimal(13,4) leaves nine integer digits, so Precio tops out at 999,999,999.9999, two
        /// digits fewer than Total in trabajo.
        /// </summary>
        [JsonProperty]
        [FreeSql.DataAnnotations.Column(DbType = "decimal(13,4)")]
        public decimal Precio
        {
            get
            {
                return _precio;
            }
            set
            {
                // As with Total, a value that differs only in trailing zeros, such as 2.50M
                // against 2.5M, is treated as unchanged.
                if ((_precio == value))
                    return;
                _precio = value;
                this.OnPropertyChanged("Precio");
            }
        }

        /// <summary>
        /// A one-byte signed flag column that starts at 0.
        /// </summary>
        [JsonProperty]
        [FreeSql.DataAnnotations.Column(DbType = "tinyint(1)")]
        public sbyte SerRegalo
        {
            get
            {
                return _serRegalo;
            }
            set
            {
                if ((_serRegalo == value))
                    return;
                _serRegalo = value;
                this.OnPropertyChanged("SerRegalo");
            }
        }

        /// <summary>
        /// Here TicketNo is an ordinary column, not the primary key. Many trabajoplato rows can
        /// therefore hold the same TicketNo.
        /// </summary>
        [JsonProperty]
        public uint TicketNo
        {
            get
            {
                return _ticketNo;
            }
            set
            {
                if ((_ticketNo == value))
                    return;
                _ticketNo = value;
                // This is the last notification in the file; every property raises change
                // notifications in the same way.
                this.OnPropertyChanged("TicketNo");
            }
        }
        #endregion
    }
    #endregion
}
