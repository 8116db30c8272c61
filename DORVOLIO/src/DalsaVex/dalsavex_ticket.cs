/*
 * Maps two database tables to FreeSql entity classes: ticket, one row per bill keyed by TicketNo,
 * and ticketplato, whose rows carry a uint TicketNo of the same name and type. Both derive from
 * DataTableBase and follow one pattern: a private backing field holds each value, and the public
 * property setter stores a new value and then calls the inherited OnPropertyChanged with the
 * property's name as a string. Column attributes fix SQL types, lengths, nullability and
 * insert-time SQL. JsonObject opt-in serialization writes only members marked JsonProperty, which
 * here is every public property and none of the backing fields. DisableSyncStructure keeps FreeSql
 * from creating or altering either table from these classes, so the attributes describe the
 * existing columns rather than define them.
 */
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using System;

namespace DalsaVex
{
    /// <summary>
    /// 账单
    /// </summary>
    [TableAttribute(DisableSyncStructure = true)]
    [JsonObject(MemberSerialization.OptIn)]
    public class ticket : DORVOLIO.Models.Dto.DataTableBase
    {

        /// <summary>
        /// Primary key of the ticket row. IsPrimary tells FreeSql to use this column to find the
        /// row for updates and deletes. As a uint it runs from 0 to 4294967295 and can never be
        /// negative.
        /// </summary>
        uint _TicketNo = 0;
        [JsonProperty, ColumnAttribute(IsPrimary = true)]
        public uint TicketNo
        {
            get { return this._TicketNo; }
            set
            {
                // Returns before touching the field when the value is unchanged, so assigning the
                // same value again raises no change notification. Every setter in both classes has
                // this shape and assigns the field before calling OnPropertyChanged, so code
                // reacting to the call reads the new value.
                if (_TicketNo == value) return;
                this._TicketNo = value;
                this.OnPropertyChanged("TicketNo");
            }
        }

        /// <summary>
        /// A tinyint(1) column held in an sbyte, so the C# side accepts any value from -128 to 127,
        /// not just 0 and 1. New objects start at 0.
        /// </summary>
        sbyte _Anulado = 0;
        [JsonProperty, ColumnAttribute(DbType = "tinyint(1)")]
        public sbyte Anulado
        {
            get { return this._Anulado; }
            set
            {
                if (_Anulado == value) return;
                this._Anulado = value;
                this.OnPropertyChanged("Anulado");
            }
        }

        /// <summary>
        /// decimal(15,4) keeps four digits after the point and up to eleven before it, so the
        /// largest storable amount is 99999999999.9999. DescuentoDirecto, Efectivo, Otro, Tarjeta
        /// and Total use the same column type.
        /// </summary>
        decimal _Cheque = 0.0000M;
        [JsonProperty, ColumnAttribute(DbType = "decimal(15,4)")]
        public decimal Cheque
        {
            get { return this._Cheque; }
            set
            {
                if (_Cheque == value) return;
                this._Cheque = value;
                this.OnPropertyChanged("Cheque");
            }
        }

        /// <summary>
        /// No ColumnAttribute is given, so FreeSql derives the column mapping from the uint type
        /// alone.
        /// </summary>
        uint _ClienteID = 0;
        [JsonProperty]
        public uint ClienteID
        {
            get { return this._ClienteID; }
            set
            {
                if (_ClienteID == value) return;
                this._ClienteID = value;
                this.OnPropertyChanged("ClienteID");
            }
        }

        /// <summary>
        /// Left unset, a DateTime field holds DateTime.MinValue. InsertValueSql makes FreeSql write
        /// the given SQL literal for this column on insert in place of the property value, so a
        /// value assigned before the insert does not reach the table in that statement.
        /// </summary>
        DateTime _CobrarTiempo; /*0000-00-00 00:00:00*/
        [JsonProperty, ColumnAttribute(DbType = "datetime", InsertValueSql = "'0000-00-00 00:00:00'")]
        public DateTime CobrarTiempo
        {
            get { return this._CobrarTiempo; }
            set
            {
                if (_CobrarTiempo == value) return;
                this._CobrarTiempo = value;
                this.OnPropertyChanged("CobrarTiempo");
            }
        }

        /// <summary>
        /// Declared as tinyint(4) rather than tinyint(1), but the display width does not change the
        /// storage range, so the sbyte covers the same -128 to 127.
        /// </summary>
        sbyte _CobrarTipo = 0;
        [JsonProperty, ColumnAttribute(DbType = "tinyint(4)")]
        public sbyte CobrarTipo
        {
            get { return this._CobrarTipo; }
            set
            {
                if (_CobrarTipo == value) return;
                this._CobrarTipo = value;
                this.OnPropertyChanged("CobrarTipo");
            }
        }

        /// <summary>
        /// A short, so the value is limited to -32768 through 32767.
        /// </summary>
        short _Comensales = 0;
        [JsonProperty]
        public short Comensales
        {
            get { return this._Comensales; }
            set
            {
                if (_Comensales == value) return;
                this._Comensales = value;
                this.OnPropertyChanged("Comensales");
            }
        }

        /// <summary>
        /// float(5,2) allows five digits with two after the point, so the largest value that fits
        /// is 999.99. Because the C# type is float, a value such as 0.1 is already a binary
        /// approximation before it reaches the column.
        /// </summary>
        float _Descuento = 0f;
        [JsonProperty, ColumnAttribute(DbType = "float(5,2)")]
        public float Descuento
        {
            get { return this._Descuento; }
            set
            {
                if (_Descuento == value) return;
                this._Descuento = value;
                this.OnPropertyChanged("Descuento");
            }
        }

        decimal _DescuentoDirecto = 0.0000M;
        [JsonProperty, ColumnAttribute(DbType = "decimal(15,4)")]
        public decimal DescuentoDirecto
        {
            get { return this._DescuentoDirecto; }
            set
            {
                if (_DescuentoDirecto == value) return;
                this._DescuentoDirecto = value;
                this.OnPropertyChanged("DescuentoDirecto");
            }
        }

        decimal _Efectivo = 0.0000M;
        [JsonProperty, ColumnAttribute(DbType = "decimal(15,4)")]
        public decimal Efectivo
        {
            get { return this._Efectivo; }
            set
            {
                if (_Efectivo == value) return;
                this._Efectivo = value;
                this.OnPropertyChanged("Efectivo");
            }
        }

        /// <summary>
        /// A short, while ClienteID is a uint and SalonID an int. Copying a value between these ID
        /// properties needs an explicit conversion where the ranges differ.
        /// </summary>
        short _EmpleadoID = 0;
        [JsonProperty]
        public short EmpleadoID
        {
            get { return this._EmpleadoID; }
            set
            {
                if (_EmpleadoID == value) return;
                this._EmpleadoID = value;
                this.OnPropertyChanged("EmpleadoID");
            }
        }

        int _FacturaNo = 0;
        [JsonProperty]
        public int FacturaNo
        {
            get { return this._FacturaNo; }
            set
            {
                if (_FacturaNo == value) return;
                this._FacturaNo = value;
                this.OnPropertyChanged("FacturaNo");
            }
        }

        /// <summary>
        /// The column type is date, so the column keeps only the calendar day of the DateTime. Any
        /// time part set in C# does not survive a round trip. As with the datetime columns,
        /// InsertValueSql supplies the inserted value instead of the property.
        /// </summary>
        DateTime _Fecha; /*0000-00-00*/
        [JsonProperty, ColumnAttribute(DbType = "date", InsertValueSql = "0000-00-00")]
        public DateTime Fecha
        {
            get { return this._Fecha; }
            set
            {
                if (_Fecha == value) return;
                this._Fecha = value;
                this.OnPropertyChanged("Fecha");
            }
        }

        /// <summary>
        /// Same mapping as CobrarTiempo: the insert writes the SQL literal, and the property value
        /// only matters for reads and later writes.
        /// </summary>
        DateTime _FechaEntrada; /*0000-00-00 00:00:00*/
        [JsonProperty, ColumnAttribute(DbType = "datetime", InsertValueSql = "'0000-00-00 00:00:00'")]
        public DateTime FechaEntrada
        {
            get { return this._FechaEntrada; }
            set
            {
                if (_FechaEntrada == value) return;
                this._FechaEntrada = value;
                this.OnPropertyChanged("FechaEntrada");
            }
        }

        /// <summary>
        /// No StringLength is given, so FreeSql uses its default string length. IsNullable = false
        /// marks the column non-null, while the C# field starts as null until assigned.
        /// </summary>
        string _Hash;
        [JsonProperty, ColumnAttribute(IsNullable = false)]
        public string Hash
        {
            get { return this._Hash; }
            set
            {
                if (_Hash == value) return;
                this._Hash = value;
                this.OnPropertyChanged("Hash");
            }
        }

        /// <summary>
        /// Same datetime mapping and insert-time SQL as CobrarTiempo and FechaEntrada.
        /// </summary>
        DateTime _ImprimirTiempo; /*0000-00-00 00:00:00*/
        [JsonProperty, ColumnAttribute(DbType = "datetime", InsertValueSql = "'0000-00-00 00:00:00'")]
        public DateTime ImprimirTiempo
        {
            get { return this._ImprimirTiempo; }
            set
            {
                if (_ImprimirTiempo == value) return;
                this._ImprimirTiempo = value;
                this.OnPropertyChanged("ImprimirTiempo");
            }
        }

        /// <summary>
        /// A uint like TicketNo, so it cannot hold negative numbers.
        /// </summary>
        uint _LiquidacionNo = 0;
        [JsonProperty]
        public uint LiquidacionNo
        {
            get { return this._LiquidacionNo; }
            set
            {
                if (_LiquidacionNo == value) return;
                this._LiquidacionNo = value;
                this.OnPropertyChanged("LiquidacionNo");
            }
        }

        /// <summary>
        /// A plain int with no ColumnAttribute, mapped from its C# type.
        /// </summary>
        int _MesaNo = 0;
        [JsonProperty]
        public int MesaNo
        {
            get { return this._MesaNo; }
            set
            {
                if (_MesaNo == value) return;
                this._MesaNo = value;
                this.OnPropertyChanged("MesaNo");
            }
        }

        /// <summary>
        /// A non-null string of at most 40 characters. The setter's == on strings compares by
        /// value, so assigning an equal string built elsewhere raises no notification.
        /// </summary>
        string _Modificador;
        [JsonProperty, ColumnAttribute(StringLength = 40, IsNullable = false)]
        public string Modificador
        {
            get { return this._Modificador; }
            set
            {
                if (_Modificador == value) return;
                this._Modificador = value;
                this.OnPropertyChanged("Modificador");
            }
        }

        /// <summary>
        /// StringLength = -1 tells FreeSql to map an unbounded text type instead of a sized
        /// varchar. With no IsNullable setting, the column keeps FreeSql's default nullability for
        /// strings.
        /// </summary>
        string _Observacion;
        [JsonProperty, ColumnAttribute(StringLength = -1)]
        public string Observacion
        {
            get { return this._Observacion; }
            set
            {
                if (_Observacion == value) return;
                this._Observacion = value;
                this.OnPropertyChanged("Observacion");
            }
        }

        /// <summary>
        /// A non-null string limited to 16 characters. A longer value is not trimmed by this class.
        /// </summary>
        string _OrdenadorNombre;
        [JsonProperty, ColumnAttribute(StringLength = 16, IsNullable = false)]
        public string OrdenadorNombre
        {
            get { return this._OrdenadorNombre; }
            set
            {
                if (_OrdenadorNombre == value) return;
                this._OrdenadorNombre = value;
                this.OnPropertyChanged("OrdenadorNombre");
            }
        }

        /// <summary>
        /// An int with no column attribute.
        /// </summary>
        int _OrdenNoPorFecha = 0;
        [JsonProperty]
        public int OrdenNoPorFecha
        {
            get { return this._OrdenNoPorFecha; }
            set
            {
                if (_OrdenNoPorFecha == value) return;
                this._OrdenNoPorFecha = value;
                this.OnPropertyChanged("OrdenNoPorFecha");
            }
        }

        /// <summary>
        /// Same decimal(15,4) range as Cheque, at most 99999999999.9999.
        /// </summary>
        decimal _Otro = 0.0000M;
        [JsonProperty, ColumnAttribute(DbType = "decimal(15,4)")]
        public decimal Otro
        {
            get { return this._Otro; }
            set
            {
                if (_Otro == value) return;
                this._Otro = value;
                this.OnPropertyChanged("Otro");
            }
        }

        /// <summary>
        /// Unlike the other tinyint(1) fields, this one starts at -1. A freshly constructed ticket
        /// therefore differs from one explicitly set to 0, and assigning -1 to a new object raises
        /// no notification.
        /// </summary>
        sbyte _PrecioIncluidoIVA = -1;
        [JsonProperty, ColumnAttribute(DbType = "tinyint(1)")]
        public sbyte PrecioIncluidoIVA
        {
            get { return this._PrecioIncluidoIVA; }
            set
            {
                if (_PrecioIncluidoIVA == value) return;
                this._PrecioIncluidoIVA = value;
                this.OnPropertyChanged("PrecioIncluidoIVA");
            }
        }

        /// <summary>
        /// A ushort, so values run from 0 to 65535.
        /// </summary>
        ushort _PrecioUsado = 0;
        [JsonProperty]
        public ushort PrecioUsado
        {
            get { return this._PrecioUsado; }
            set
            {
                if (_PrecioUsado == value) return;
                this._PrecioUsado = value;
                this.OnPropertyChanged("PrecioUsado");
            }
        }

        /// <summary>
        /// An int with no column attribute.
        /// </summary>
        int _SalonID = 0;
        [JsonProperty]
        public int SalonID
        {
            get { return this._SalonID; }
            set
            {
                if (_SalonID == value) return;
                this._SalonID = value;
                this.OnPropertyChanged("SalonID");
            }
        }

        /// <summary>
        /// Another tinyint(1) column held in an sbyte, defaulting to 0.
        /// </summary>
        sbyte _StockIn = 0;
        [JsonProperty, ColumnAttribute(DbType = "tinyint(1)")]
        public sbyte StockIn
        {
            get { return this._StockIn; }
            set
            {
                if (_StockIn == value) return;
                this._StockIn = value;
                this.OnPropertyChanged("StockIn");
            }
        }

        /// <summary>
        /// Same float(5,2) mapping as Descuento, so values above 999.99 do not fit the column.
        /// </summary>
        float _Suplemento = 0f;
        [JsonProperty, ColumnAttribute(DbType = "float(5,2)")]
        public float Suplemento
        {
            get { return this._Suplemento; }
            set
            {
                if (_Suplemento == value) return;
                this._Suplemento = value;
                this.OnPropertyChanged("Suplemento");
            }
        }

        /// <summary>
        /// Same decimal(15,4) mapping as the other amount columns of ticket.
        /// </summary>
        decimal _Tarjeta = 0.0000M;
        [JsonProperty, ColumnAttribute(DbType = "decimal(15,4)")]
        public decimal Tarjeta
        {
            get { return this._Tarjeta; }
            set
            {
                if (_Tarjeta == value) return;
                this._Tarjeta = value;
                this.OnPropertyChanged("Tarjeta");
            }
        }

        /// <summary>
        /// decimal(15,4) like Cheque, Efectivo, Tarjeta and Otro. No code here sums those
        /// properties into this one; each is set on its own.
        /// </summary>
        decimal _Total = 0.0000M;
        [JsonProperty, ColumnAttribute(DbType = "decimal(15,4)")]
        public decimal Total
        {
            get { return this._Total; }
            set
            {
                if (_Total == value) return;
                this._Total = value;
                this.OnPropertyChanged("Total");
            }
        }

    }

    /// <summary>
    /// 账单菜品
    /// </summary>
    [TableAttribute(DisableSyncStructure = true)]
    [JsonObject(MemberSerialization.OptIn)]
    public class ticketplato : DORVOLIO.Models.Dto.DataTableBase
    {

        /// <summary>
        /// A signed int, so the type itself accepts zero and negative quantities.
        /// </summary>
        int _Cantidad = 0;
        [JsonProperty]
        public int Cantidad
        {
            get { return this._Cantidad; }
            set
            {
                if (_Cantidad == value) return;
                this._Cantidad = value;
                this.OnPropertyChanged("Cantidad");
            }
        }

        /// <summary>
        /// A non-null string of at most 8 characters, the same limit as MenuID.
        /// </summary>
        string _Codigo;
        [JsonProperty, ColumnAttribute(StringLength = 8, IsNullable = false)]
        public string Codigo
        {
            get { return this._Codigo; }
            set
            {
                if (_Codigo == value) return;
                this._Codigo = value;
                this.OnPropertyChanged("Codigo");
            }
        }

        /// <summary>
        /// A non-null string with FreeSql's default length, since no StringLength is set.
        /// </summary>
        string _Comentario;
        [JsonProperty, ColumnAttribute(IsNullable = false)]
        public string Comentario
        {
            get { return this._Comentario; }
            set
            {
                if (_Comentario == value) return;
                this._Comentario = value;
                this.OnPropertyChanged("Comentario");
            }
        }

        /// <summary>
        /// Same float(5,2) mapping as ticket's Descuento, so the largest value that fits is 999.99.
        /// </summary>
        float _Descuento = 0f;
        [JsonProperty, ColumnAttribute(DbType = "float(5,2)")]
        public float Descuento
        {
            get { return this._Descuento; }
            set
            {
                if (_Descuento == value) return;
                this._Descuento = value;
                this.OnPropertyChanged("Descuento");
            }
        }

        /// <summary>
        /// float(5,2), so the column holds at most 999.99 with two decimal places.
        /// </summary>
        float _IVA = 0f;
        [JsonProperty, ColumnAttribute(DbType = "float(5,2)")]
        public float IVA
        {
            get { return this._IVA; }
            set
            {
                if (_IVA == value) return;
                this._IVA = value;
                this.OnPropertyChanged("IVA");
            }
        }

        /// <summary>
        /// A non-null string limited to 8 characters.
        /// </summary>
        string _MenuID;
        [JsonProperty, ColumnAttribute(StringLength = 8, IsNullable = false)]
        public string MenuID
        {
            get { return this._MenuID; }
            set
            {
                if (_MenuID == value) return;
                this._MenuID = value;
                this.OnPropertyChanged("MenuID");
            }
        }

        /// <summary>
        /// NombreCN and NombreES are two separate non-null strings, each limited to 80 characters.
        /// Setting one never touches the other.
        /// </summary>
        string _NombreCN;
        [JsonProperty, ColumnAttribute(StringLength = 80, IsNullable = false)]
        public string NombreCN
        {
            get { return this._NombreCN; }
            set
            {
                if (_NombreCN == value) return;
                this._NombreCN = value;
                this.OnPropertyChanged("NombreCN");
            }
        }

        string _NombreES;
        [JsonProperty, ColumnAttribute(StringLength = 80, IsNullable = false)]
        public string NombreES
        {
            get { return this._NombreES; }
            set
            {
                if (_NombreES == value) return;
                this._NombreES = value;
                this.OnPropertyChanged("NombreES");
            }
        }

        /// <summary>
        /// A uint, unlike ticket's OrdenNoPorFecha, which is an int.
        /// </summary>
        uint _OrdenNo = 0;
        [JsonProperty]
        public uint OrdenNo
        {
            get { return this._OrdenNo; }
            set
            {
                if (_OrdenNo == value) return;
                this._OrdenNo = value;
                this.OnPropertyChanged("OrdenNo");
            }
        }

        /// <summary>
        /// A short, limited to -32768 through 32767.
        /// </summary>
        short _PlatoOrden = 0;
        [JsonProperty]
        public short PlatoOrden
        {
            get { return this._PlatoOrden; }
            set
            {
                if (_PlatoOrden == value) return;
                this._PlatoOrden = value;
                this.OnPropertyChanged("PlatoOrden");
            }
        }

        /// <summary>
        /// decimal(13,4) is two digits narrower than ticket's amount columns: nine digits before
        /// the point, so at most 999999999.9999.
        /// </summary>
        decimal _Precio = 0.0000M;
        [JsonProperty, ColumnAttribute(DbType = "decimal(13,4)")]
        public decimal Precio
        {
            get { return this._Precio; }
            set
            {
                if (_Precio == value) return;
                this._Precio = value;
                this.OnPropertyChanged("Precio");
            }
        }

        /// <summary>
        /// A tinyint(1) column held in an sbyte, defaulting to 0.
        /// </summary>
        sbyte _SerRegalo = 0;
        [JsonProperty, ColumnAttribute(DbType = "tinyint(1)")]
        public sbyte SerRegalo
        {
            get { return this._SerRegalo; }
            set
            {
                if (_SerRegalo == value) return;
                this._SerRegalo = value;
                this.OnPropertyChanged("SerRegalo");
            }
        }

        /// <summary>
        /// Shares the uint type and the name of ticket's primary key, so rows can be matched to a
        /// ticket by value. Unlike ticket, no member of ticketplato is marked IsPrimary.
        /// </summary>
        uint _TicketNo = 0;
        [JsonProperty]
        public uint TicketNo
        {
            get { return this._TicketNo; }
            set
            {
                if (_TicketNo == value) return;
                this._TicketNo = value;
                this.OnPropertyChanged("TicketNo");
            }
        }

    }

}
