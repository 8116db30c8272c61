/*
 * Declares the cliente entity, a record whose properties map to columns of a database table
 * through FreeSql attributes and to JSON through Newtonsoft.Json. Every property follows one
 * pattern: a private backing field hidden from the debugger, a getter that returns it, and a
 * setter. The setter returns early when the new value equals the stored one; otherwise it stores
 * the value and calls OnPropertyChanged from the DataTableBase base class with the property's
 * name. No property reads or changes another, so setters may run in any order and share no state
 * beyond the instance's own fields.
 */
using DORVOLIO.Models.Dto;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using System;
using System.Diagnostics;

namespace DalsaVex
{
    /// <summary>
    /// OptIn serialization means Newtonsoft.Json writes and reads only members marked JsonProperty,
    /// so the private backing fields stay out of the JSON and each public property appears once.
    /// DisableSyncStructure tells FreeSql not to create or alter this table from the class, so the
    /// column attributes below describe an existing table rather than define it.
    /// </summary>
    [JsonObject(MemberSerialization.OptIn), Table(DisableSyncStructure =true)]
    public class cliente : DataTableBase
    {
        /// <summary>
        /// Primary key of the table; as a uint it ranges from 0 to 4294967295, and a new instance
        /// starts at 0 until a caller assigns an ID.
        /// </summary>
        [JsonProperty, Column(IsPrimary = true)] 
        public uint ClienteID
        {
            get => _clienteid;
            set
            {
                // The early return keeps OnPropertyChanged from firing when a caller reassigns the
                // same ID, so only real changes reach the base class.
                if (_clienteid == value) return;
                _clienteid = value;
                OnPropertyChanged(nameof(ClienteID));
            }
        }
        /// <summary>
        /// Hidden from the debugger's variable view so the property, not this field, shows each
        /// value; the same holds for every backing field below.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private uint _clienteid = 0;
        
        /// <summary>
        /// Stored in a tinyint(1) column but held as an sbyte, so the C# side accepts any value
        /// from -128 to 127, not only 0 and 1; new instances start at 0.
        /// </summary>
        [JsonProperty, Column(DbType = "tinyint(1)")] 
        public sbyte Bloqueado
        {
            get => _bloqueado;
            set
            {
                if (_bloqueado == value) return;
                _bloqueado = value;
                OnPropertyChanged(nameof(Bloqueado));
            }
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private sbyte _bloqueado = 0;
        
        [JsonProperty, Column(IsNullable = false)] 
        public string CalleNo
        {
            get => _calleno;
            set
            {
                // For strings == compares contents ordinally, so assigning an equal string held in
                // another instance raises no notification, while "abc" replacing "ABC" does.
                if (_calleno == value) return;
                _calleno = value;
                OnPropertyChanged(nameof(CalleNo));
            }
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private string _calleno;
        
        [JsonProperty, Column(IsNullable = false)] 
        public string CalleNombre
        {
            get => _callenombre;
            set
            {
                if (_callenombre == value) return;
                _callenombre = value;
                OnPropertyChanged(nameof(CalleNombre));
            }
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private string _callenombre;
        
        /// <summary>
        /// StringLength sets the column width, here 30 characters; other string columns use 20, 60
        /// or 80, and those without StringLength are left to FreeSql's default string mapping.
        /// </summary>
        [JsonProperty, Column(StringLength = 30, IsNullable = false)] 
        public string CIF
        {
            get => _cif;
            set
            {
                if (_cif == value) return;
                _cif = value;
                OnPropertyChanged(nameof(CIF));
            }
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private string _cif;
        
        [JsonProperty, Column(StringLength = 20, IsNullable = false)] 
        public string CodigoPostal
        {
            get => _codigopostal;
            set
            {
                if (_codigopostal == value) return;
                _codigopostal = value;
                OnPropertyChanged(nameof(CodigoPostal));
            }
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private string _codigopostal;
        
        /// <summary>
        /// A StringLength of -1 asks FreeSql for an unbounded text column instead of a sized
        /// varchar; this is also the only string property here not marked IsNullable = false.
        /// </summary>
        [JsonProperty, Column(StringLength = -1)] 
        public string ConsultaParcial
        {
            get => _consultaparcial;
            set
            {
                if (_consultaparcial == value) return;
                _consultaparcial = value;
                OnPropertyChanged(nameof(ConsultaParcial));
            }
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private string _consultaparcial;
        
        /// <summary>
        /// float(5,2) keeps 5 digits with 2 after the point in the column, so the largest stored
        /// value is 999.99, while the C# float can carry more precision until the value is saved.
        /// </summary>
        [JsonProperty, Column(DbType = "float(5,2)")] 
        public float Descuento
        {
            get => _descuento;
            set
            {
                // Float comparison is exact, and NaN never equals itself, so assigning NaN raises
                // a notification on every call even when the field already holds NaN.
                if (_descuento == value) return;
                _descuento = value;
                OnPropertyChanged(nameof(Descuento));
            }
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private float _descuento = 0f;
        
        [JsonProperty, Column(StringLength = 60, IsNullable = false)] 
        public string Email
        {
            get => _email;
            set
            {
                if (_email == value) return;
                _email = value;
                OnPropertyChanged(nameof(Email));
            }
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private string _email;
        
        [JsonProperty, Column(StringLength = 20, IsNullable = false)] 
        public string Fax
        {
            get => _fax;
            set
            {
                if (_fax == value) return;
                _fax = value;
                OnPropertyChanged(nameof(Fax));
            }
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private string _fax;
        
        [JsonProperty, Column(StringLength = 80, IsNullable = false)] 
        public string Nombre
        {
            get => _nombre;
            set
            {
                if (_nombre == value) return;
                _nombre = value;
                OnPropertyChanged(nameof(Nombre));
            }
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private string _nombre;
        
        [JsonProperty, Column(IsNullable = false)] 
        public string Observacion
        {
            get => _observacion;
            set
            {
                if (_observacion == value) return;
                _observacion = value;
                OnPropertyChanged(nameof(Observacion));
            }
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private string _observacion;
        
        [JsonProperty, Column(StringLength = 60, IsNullable = false)] 
        public string Pais
        {
            get => _pais;
            set
            {
                if (_pais == value) return;
                _pais = value;
                OnPropertyChanged(nameof(Pais));
            }
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private string _pais;
        
        [JsonProperty, Column(StringLength = 60, IsNullable = false)] 
        public string PersonaContacto
        {
            get => _personacontacto;
            set
            {
                if (_personacontacto == value) return;
                _personacontacto = value;
                OnPropertyChanged(nameof(PersonaContacto));
            }
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private string _personacontacto;
        
        [JsonProperty, Column(IsNullable = false)] 
        public string PisoNo
        {
            get => _pisono;
            set
            {
                if (_pisono == value) return;
                _pisono = value;
                OnPropertyChanged(nameof(PisoNo));
            }
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private string _pisono;
        
        [JsonProperty, Column(StringLength = 60, IsNullable = false)] 
        public string Poblacion
        {
            get => _poblacion;
            set
            {
                if (_poblacion == value) return;
                _poblacion = value;
                OnPropertyChanged(nameof(Poblacion));
            }
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private string _poblacion;
        
        /// <summary>
        /// No Column attribute, so FreeSql maps this ushort (0 to 65535) by its CLR type alone; the
        /// same goes for Punto and Vez below.
        /// </summary>
        [JsonProperty] 
        public ushort PrecioUsado
        {
            get => _precioUsado;
            set
            {
                if (_precioUsado == value) return;
                _precioUsado = value;
                OnPropertyChanged(nameof(PrecioUsado));
            }
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private ushort _precioUsado = 0;
        
        [JsonProperty, Column(StringLength = 60, IsNullable = false)] 
        public string Provincia
        {
            get => _provincia;
            set
            {
                if (_provincia == value) return;
                _provincia = value;
                OnPropertyChanged(nameof(Provincia));
            }
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private string _provincia;
        
        /// <summary>
        /// A uint from 0 to 4294967295, starting at 0, mapped by type like PrecioUsado.
        /// </summary>
        [JsonProperty] 
        public uint Punto
        {
            get => _punto;
            set
            {
                if (_punto == value) return;
                _punto = value;
                OnPropertyChanged(nameof(Punto));
            }
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private uint _punto = 0;
        
        /// <summary>
        /// Same tinyint(1)-as-sbyte layout as Bloqueado, starting at 0.
        /// </summary>
        [JsonProperty, Column(DbType = "tinyint(1)")] 
        public sbyte SerSocio
        {
            get => _sersocio;
            set
            {
                if (_sersocio == value) return;
                _sersocio = value;
                OnPropertyChanged(nameof(SerSocio));
            }
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private sbyte _sersocio = 0;
        
        [JsonProperty, Column(StringLength = 60, IsNullable = false)] 
        public string Telefono
        {
            get => _telefono;
            set
            {
                if (_telefono == value) return;
                _telefono = value;
                OnPropertyChanged(nameof(Telefono));
            }
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private string _telefono;
        
        /// <summary>
        /// decimal(15,4) leaves 11 digits before the point and 4 after, so the largest column value
        /// is 99999999999.9999; the C# decimal can hold far more than the column accepts.
        /// </summary>
        [JsonProperty, Column(DbType = "decimal(15,4)")] 
        public decimal Total
        {
            get => _total;
            set
            {
                // decimal == compares numeric value and ignores scale: if Total holds 1.5m,
                // assigning 1.50m returns early and the stored value keeps its original scale of
                // one.
                if (_total == value) return;
                _total = value;
                OnPropertyChanged(nameof(Total));
            }
        }
        /// <summary>
        /// The 0.0000m literal carries a scale of four, matching the column's four decimal places.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private decimal _total = 0.0000m;
        
        /// <summary>
        /// Nullable, with no IsNullable override, so a cliente may have no value here; new
        /// instances start with null.
        /// </summary>
        [JsonProperty, Column(DbType = "datetime")] 
        public DateTime? UltimoTiempo
        {
            get => _ultimotiempo;
            set
            {
                // Lifted == on DateTime? treats two nulls as equal and null versus a date as
                // unequal, so clearing an empty value raises nothing while clearing a set one
                // does; DateTime equality compares ticks only, so the same instant with a
                // different Kind also returns early.
                if (_ultimotiempo == value) return;
                _ultimotiempo = value;
                OnPropertyChanged(nameof(UltimoTiempo));
            }
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private DateTime? _ultimotiempo;
        
        /// <summary>
        /// A signed short from -32768 to 32767, starting at 0; like Punto it has no Column
        /// attribute.
        /// </summary>
        [JsonProperty] 
        public short Vez
        {
            get => _vez;
            set
            {
                if (_vez == value) return;
                _vez = value;
                OnPropertyChanged(nameof(Vez));
            }
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private short _vez = 0;
        
     }
}
