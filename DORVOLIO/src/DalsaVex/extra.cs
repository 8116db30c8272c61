/*
 * Maps one ticket row for the FreeSql mapper and Json.NET: identifiers, timestamps, discount and
 * supplement rates, and the amounts paid by cash, card, cheque and other means. Every property
 * wraps a private backing field hidden from the debugger. Each setter returns early when the new
 * value equals the stored one; otherwise it stores the value and calls the inherited
 * OnPropertyChanged with the property name, so notifications fire only on real changes. Only
 * members marked JsonProperty are serialized, which keeps the backing fields out of JSON. The
 * class computes nothing: Total is not derived from the payment fields, and any consistency
 * between them is left to callers.
 */
using DORVOLIO.Models.Dto;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using System;
using System.Diagnostics;

namespace DalsaVex
{
    /// <summary>Ticket</summary>
    [JsonObject(MemberSerialization.OptIn)]
    [Table(DisableSyncStructure = true)]
    public class extra : DataTableBase
    {
        /// <summary>Identificador del ticket (PrimaryKey)</summary>
        [Column(IsPrimary = true)]
        [JsonProperty]
        public uint ExtraNo { get { return _extraNo; } set { if (_extraNo == value) return; _extraNo = value; OnPropertyChanged("ExtraNo"); } }
        /// <summary>
        /// Primary key of the mapped row. It starts at 0 until assigned, and assigning 0 again
        /// raises no notification because the setter skips equal values.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private uint _extraNo = 0;

        /// <summary>1 si el ticket ha sido anulado.</summary>
        [Column(DbType = "tinyint(1)")]
        [JsonProperty]
        public sbyte Anulado { get { return _anulado; } set { if (_anulado == value) return; _anulado = value; OnPropertyChanged("Anulado"); } }
        /// <summary>
        /// Stored as sbyte to match tinyint(1). The summary gives 1 as annulled, but the setter
        /// accepts any sbyte from -128 to 127 without checking.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private sbyte _anulado = 0;

        /// <summary>Total ingresado en cheques.</summary>
        [Column(DbType = "decimal(15,4)")]
        [JsonProperty]
        public decimal Cheque { get { return _cheque; } set { if (System.Decimal.Equals(_cheque, value)) return; _cheque = value; OnPropertyChanged("Cheque"); } }
        /// <summary>
        /// new decimal(0, 0, 0, false, 4) is zero with scale 4, that is 0.0000, matching the four
        /// decimals of decimal(15,4). Decimal.Equals compares values and not scale, so assigning 0m
        /// or 0.00m leaves the field untouched and raises no change.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private decimal _cheque = new decimal(0, 0, 0, false, 4);

        /// <summary>Cliente al que se le realiza el ticket.</summary>
        [JsonProperty]
        public uint ClienteID { get { return _clienteID; } set { if (_clienteID == value) return; _clienteID = value; OnPropertyChanged("ClienteID"); } }
        /// <summary>
        /// Has no Column attribute, so the column type and size come from the mapper's defaults for
        /// uint.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private uint _clienteID = 0;

        /// <summary>Fecha y hora del cobro.</summary>
        [Column(DbType = "datetime", InsertValueSql = "'0000-00-00 00:00:00'")]
        [JsonProperty]
        public DateTime CobrarTiempo { get { return _cobrarTiempo; } set { if (System.DateTime.Equals(_cobrarTiempo, value)) return; _cobrarTiempo = value; OnPropertyChanged("CobrarTiempo"); } }
        /// <summary>
        /// On insert the column takes the InsertValueSql literal rather than this field's value.
        /// DateTime.Equals compares ticks only, so a value that differs only in Kind counts as
        /// equal and triggers no notification.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private DateTime _cobrarTiempo = default(DateTime);

        /// <summary>Tipo de cobro del ticket.</summary>
        [Column(DbType = "tinyint(4)")]
        [JsonProperty]
        public sbyte CobrarTipo { get { return _cobrarTipo; } set { if (_cobrarTipo == value) return; _cobrarTipo = value; OnPropertyChanged("CobrarTipo"); } }
        /// <summary>
        /// tinyint(4) holds the same -128 to 127 range as sbyte. The meaning of each code is not
        /// defined here.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private sbyte _cobrarTipo = 0;

        /// <summary>Número de comensales del ticket.</summary>
        [JsonProperty]
        public short Comensales { get { return _comensales; } set { if (_comensales == value) return; _comensales = value; OnPropertyChanged("Comensales"); } }
        /// <summary>
        /// short caps the count at 32767, and negative values are not rejected.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private short _comensales = 0;

        /// <summary>Porcentaje de descuento del ticket.</summary>
        [Column(DbType = "float(5,2)")]
        [JsonProperty]
        public float Descuento { get { return _descuento; } set { if (_descuento == value) return; _descuento = value; OnPropertyChanged("Descuento"); } }
        /// <summary>
        /// float(5,2) keeps two decimals and at most three integer digits, so the ceiling is
        /// 999.99. NaN never equals itself under float equality, so assigning NaN stores it and
        /// notifies every time.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private float _descuento = 0f;

        /// <summary>Importe de descuento directo.</summary>
        [Column(DbType = "decimal(15,4)")]
        [JsonProperty]
        public decimal DescuentoDirecto { get { return _descuentoDirecto; } set { if (System.Decimal.Equals(_descuentoDirecto, value)) return; _descuentoDirecto = value; OnPropertyChanged("DescuentoDirecto"); } }
        /// <summary>
        /// This is an amount, unlike Descuento, which is a percentage. Both are only stored, and
        /// nothing here combines them into Total.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private decimal _descuentoDirecto = new decimal(0, 0, 0, false, 4);

        /// <summary>Total ingresado en efectivo.</summary>
        [Column(DbType = "decimal(15,4)")]
        [JsonProperty]
        public decimal Efectivo { get { return _efectivo; } set { if (System.Decimal.Equals(_efectivo, value)) return; _efectivo = value; OnPropertyChanged("Efectivo"); } }
        /// <summary>
        /// decimal(15,4) leaves 11 integer digits, so the column tops out at 99999999999.9999,
        /// while a C# decimal can hold larger values than that.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private decimal _efectivo = new decimal(0, 0, 0, false, 4);

        /// <summary>Identificador de empleado que crea el ticket.</summary>
        [JsonProperty]
        public short EmpleadoID { get { return _empleadoID; } set { if (_empleadoID == value) return; _empleadoID = value; OnPropertyChanged("EmpleadoID"); } }
        /// <summary>
        /// A short identifier, narrower than the uint ClienteID. It has no Column attribute, so the
        /// mapper's defaults apply.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private short _empleadoID = 0;

        /// <summary>Fecha operativa en la que se halla ingresado el ticket.</summary>
        [Column(DbType = "date", InsertValueSql = "0000-00-00")]
        [JsonProperty]
        public DateTime Fecha { get { return _fecha; } set { if (System.DateTime.Equals(_fecha, value)) return; _fecha = value; OnPropertyChanged("Fecha"); } }
        /// <summary>
        /// The column type is date, but DateTime.Equals still compares the time part. So 10:00 and
        /// 11:00 on the same day count as different and notify.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private DateTime _fecha = default(DateTime);

        /// <summary>Fecha y hora en la que se inicia el ticket</summary>
        [Column(DbType = "datetime", InsertValueSql = "'0000-00-00 00:00:00'")]
        [JsonProperty]
        public DateTime FechaEntrada { get { return _fechaEntrada; } set { if (System.DateTime.Equals(_fechaEntrada, value)) return; _fechaEntrada = value; OnPropertyChanged("FechaEntrada"); } }
        /// <summary>
        /// Like CobrarTiempo, the column is inserted with the InsertValueSql literal instead of the
        /// field value.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private DateTime _fechaEntrada = default(DateTime);

        /// <summary>Hash del ticket.</summary>
        [Column(IsNullable = false)]
        [JsonProperty]
        public string Hash { get { return _hash; } set { if (string.Equals(_hash, value)) return; _hash = value; OnPropertyChanged("Hash"); } }
        /// <summary>
        /// Starts null. string.Equals is ordinal and handles null, so changing null to an empty
        /// string counts as a change and notifies.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private string _hash;

        /// <summary>Fecha y hora de impresión del ticket.</summary>
        [Column(DbType = "datetime", InsertValueSql = "'0000-00-00 00:00:00'")]
        [JsonProperty]
        public DateTime ImprimirTiempo { get { return _imprimirTiempo; } set { if (System.DateTime.Equals(_imprimirTiempo, value)) return; _imprimirTiempo = value; OnPropertyChanged("ImprimirTiempo"); } }
        /// <summary>
        /// A third timestamp using the same insert literal. Nothing here relates it to FechaEntrada
        /// or CobrarTiempo.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private DateTime _imprimirTiempo = default(DateTime);

        /// <summary>Numero de mesa del ticket</summary>
        [JsonProperty]
        public int MesaNo { get { return _mesaNo; } set { if (_mesaNo == value) return; _mesaNo = value; OnPropertyChanged("MesaNo"); } }
        /// <summary>
        /// A signed int, unlike the unsigned ticket and client identifiers.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private int _mesaNo = 0;

        /// <summary>Nombre del ultimo empleado que ha modificado el ticket.</summary>
        [Column(StringLength = 40, IsNullable = false)]
        [JsonProperty]
        public string Modificador { get { return _modificador; } set { if (string.Equals(_modificador, value)) return; _modificador = value; OnPropertyChanged("Modificador"); } }
        /// <summary>
        /// The column is limited to 40 characters and is non-nullable, yet the setter neither
        /// truncates nor checks length, and the field starts null.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private string _modificador;

        /// <summary>Nota al ticket.</summary>
        [Column(StringLength = -1)]
        [JsonProperty]
        public string Observacion { get { return _observacion; } set { if (string.Equals(_observacion, value)) return; _observacion = value; OnPropertyChanged("Observacion"); } }
        /// <summary>
        /// Uses StringLength -1 rather than a bounded size such as Modificador's 40.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private string _observacion;

        /// <summary>Nombre del ordenador.</summary>
        [Column(StringLength = 16, IsNullable = false)]
        [JsonProperty]
        public string OrdenadorNombre { get { return _ordenadorNombre; } set { if (string.Equals(_ordenadorNombre, value)) return; _ordenadorNombre = value; OnPropertyChanged("OrdenadorNombre"); } }
        /// <summary>
        /// A 16-character, non-nullable column. The setter does not trim longer names.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private string _ordenadorNombre;

        /// <summary>Total ingresado en otro tipo de pago.</summary>
        [Column(DbType = "decimal(15,4)")]
        [JsonProperty]
        public decimal Otro { get { return _otro; } set { if (System.Decimal.Equals(_otro, value)) return; _otro = value; OnPropertyChanged("Otro"); } }
        /// <summary>
        /// A fourth payment bucket alongside Efectivo, Tarjeta and Cheque, with the same
        /// zero-at-scale-4 default.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private decimal _otro = new decimal(0, 0, 0, false, 4);

        /// <summary>Indica si el ticket se halla cobrado con precio con o sin IVA incluido, =-1 desconocido</summary>
        [Column(DbType = "tinyint(1)")]
        [JsonProperty]
        public sbyte PrecioIncluidoIVA { get { return _precioIncluidoIVA; } set { if (_precioIncluidoIVA == value) return; _precioIncluidoIVA = value; OnPropertyChanged("PrecioIncluidoIVA"); } }
        /// <summary>
        /// Defaults to -1, so a new object reads as unknown until set. Per the summary, 0 and 1
        /// then give the two known states.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private sbyte _precioIncluidoIVA = -1;

        /// <summary>Precio usado en el ticket.</summary>
        [JsonProperty]
        public ushort PrecioUsado { get { return _precioUsado; } set { if (_precioUsado == value) return; _precioUsado = value; OnPropertyChanged("PrecioUsado"); } }
        /// <summary>
        /// A ushort, from 0 to 65535. Which price list each number selects is not defined here.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private ushort _precioUsado = 0;

        /// <summary>SalonID field.</summary>
        [JsonProperty]
        public int SalonID { get { return _salonID; } set { if (_salonID == value) return; _salonID = value; OnPropertyChanged("SalonID"); } }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private int _salonID = 0;

        /// <summary>Porcentaje de suplemento.</summary>
        [Column(DbType = "float(5,2)")]
        [JsonProperty]
        public float Suplemento { get { return _suplemento; } set { if (_suplemento == value) return; _suplemento = value; OnPropertyChanged("Suplemento"); } }
        /// <summary>
        /// Has the same float(5,2) range as Descuento, up to 999.99.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private float _suplemento = 0f;

        /// <summary>Total ingresado en tarjeta de crédito.</summary>
        [Column(DbType = "decimal(15,4)")]
        [JsonProperty]
        public decimal Tarjeta { get { return _tarjeta; } set { if (System.Decimal.Equals(_tarjeta, value)) return; _tarjeta = value; OnPropertyChanged("Tarjeta"); } }
        /// <summary>
        /// A card amount with the same decimal(15,4) precision and scale-4 zero default as the
        /// other payment fields.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private decimal _tarjeta = new decimal(0, 0, 0, false, 4);

        /// <summary>Número del ticket.</summary>
        [JsonProperty]
        public uint TicketNo { get { return _ticketNo; } set { if (_ticketNo == value) return; _ticketNo = value; OnPropertyChanged("TicketNo"); } }
        /// <summary>
        /// Kept apart from the ExtraNo key. The class neither ties the two together nor checks
        /// uniqueness.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private uint _ticketNo = 0;

        /// <summary>Importe total del ticket.</summary>
        [Column(DbType = "decimal(15,4)")]
        [JsonProperty]
        public decimal Total { get { return _total; } set { if (System.Decimal.Equals(_total, value)) return; _total = value; OnPropertyChanged("Total"); } }
        /// <summary>
        /// Not recalculated when Efectivo, Tarjeta, Cheque, Otro or the discounts change. Setting
        /// it only stores the value and notifies.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private decimal _total = new decimal(0, 0, 0, false, 4);

    }
}
