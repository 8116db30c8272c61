/*
 * Declares the empleado entity, mapped to a table by FreeSql and to JSON by Newtonsoft.Json, with
 * the same per-property pattern as cliente. Each property has a debugger-hidden backing field, a
 * getter, and a setter that skips equal values and otherwise stores the new one and calls
 * OnPropertyChanged from DataTableBase with the property name. Many columns are tinyint(1) flags
 * held as sbyte under names starting with Poder, alongside a few strings and a language code.
 * Properties are independent of each other, so callers may set them in any order.
 */
using DORVOLIO.Models.Dto;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using System.Diagnostics;

namespace DalsaVex
{
    /// <summary>
    /// As in cliente, only JsonProperty members are serialized, which keeps the backing fields out
    /// of JSON, and FreeSql is told not to create or alter the table from this class.
    /// </summary>
    [JsonObject(MemberSerialization.OptIn), Table(DisableSyncStructure =true)]
    public class empleado : DataTableBase
    {
        /// <summary>
        /// Primary key held as a short, so IDs range from -32768 to 32767; a new instance starts at
        /// 0.
        /// </summary>
        [JsonProperty, Column(IsPrimary = true)] 
        public short EmpleadoID
        {
            get => _empleadoid;
            set
            {
                // Comparing before storing is what lets an unchanged value skip the
                // OnPropertyChanged call; assigning first would make every comparison succeed and
                // suppress all notifications.
                if (_empleadoid == value) return;
                _empleadoid = value;
                OnPropertyChanged(nameof(EmpleadoID));
            }
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private short _empleadoid = 0;
        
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
        
        /// <summary>
        /// Kept in a column of at most 40 characters that is declared not null.
        /// </summary>
        [JsonProperty, Column(StringLength = 40, IsNullable = false)] 
        public string Contrasena
        {
            get => _contrasena;
            set
            {
                if (_contrasena == value) return;
                _contrasena = value;
                OnPropertyChanged(nameof(Contrasena));
            }
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private string _contrasena;
        
        /// <summary>
        /// tinyint(4) sets a display width of 4 rather than marking a flag; the column still holds
        /// -128 to 127, which matches the sbyte range exactly.
        /// </summary>
        [JsonProperty, Column(DbType = "tinyint(4)")] 
        public sbyte Idioma
        {
            get => _idioma;
            set
            {
                if (_idioma == value) return;
                _idioma = value;
                OnPropertyChanged(nameof(Idioma));
            }
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private sbyte _idioma = 0;
        
        [JsonProperty, Column(StringLength = 40, IsNullable = false)] 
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
        
        /// <summary>
        /// No StringLength, so FreeSql picks the column type from its default string mapping.
        /// </summary>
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
        
        /// <summary>
        /// One of the Poder flags: tinyint(1) held as sbyte, so any value from -128 to 127 can be
        /// assigned; each starts at 0 except PoderLogin.
        /// </summary>
        [JsonProperty, Column(DbType = "tinyint(1)")] 
        public sbyte PoderAbrirCajon
        {
            get => _poderabrircajon;
            set
            {
                if (_poderabrircajon == value) return;
                _poderabrircajon = value;
                OnPropertyChanged(nameof(PoderAbrirCajon));
            }
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private sbyte _poderabrircajon = 0;
        
        [JsonProperty, Column(DbType = "tinyint(1)")] 
        public sbyte PoderArqueroCierre
        {
            get => _poderarqueroCierre;
            set
            {
                if (_poderarqueroCierre == value) return;
                _poderarqueroCierre = value;
                OnPropertyChanged(nameof(PoderArqueroCierre));
            }
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private sbyte _poderarqueroCierre = 0;
        
        [JsonProperty, Column(DbType = "tinyint(1)")] 
        public sbyte PoderBS
        {
            get => _poderbs;
            set
            {
                if (_poderbs == value) return;
                _poderbs = value;
                OnPropertyChanged(nameof(PoderBS));
            }
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private sbyte _poderbs = 0;
        
        [JsonProperty, Column(DbType = "tinyint(1)")] 
        public sbyte PoderCambioPrecio
        {
            get => _podercambioprecio;
            set
            {
                if (_podercambioprecio == value) return;
                _podercambioprecio = value;
                OnPropertyChanged(nameof(PoderCambioPrecio));
            }
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private sbyte _podercambioprecio = 0;
        
        /// <summary>
        /// Set independently of the other Poder flags; no setter here checks or updates another
        /// flag.
        /// </summary>
        [JsonProperty, Column(DbType = "tinyint(1)")] 
        public sbyte PoderCobrar
        {
            get => _podercobrar;
            set
            {
                if (_podercobrar == value) return;
                _podercobrar = value;
                OnPropertyChanged(nameof(PoderCobrar));
            }
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private sbyte _podercobrar = 0;
        
        [JsonProperty, Column(DbType = "tinyint(1)")] 
        public sbyte PoderDescuento
        {
            get => _poderdescuento;
            set
            {
                if (_poderdescuento == value) return;
                _poderdescuento = value;
                OnPropertyChanged(nameof(PoderDescuento));
            }
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private sbyte _poderdescuento = 0;
        
        [JsonProperty, Column(DbType = "tinyint(1)")] 
        public sbyte PoderDevolver
        {
            get => _poderdevolver;
            set
            {
                if (_poderdevolver == value) return;
                _poderdevolver = value;
                OnPropertyChanged(nameof(PoderDevolver));
            }
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private sbyte _poderdevolver = 0;
        
        [JsonProperty, Column(DbType = "tinyint(1)")] 
        public sbyte PoderLogin
        {
            get => _poderlogin;
            set
            {
                if (_poderlogin == value) return;
                _poderlogin = value;
                OnPropertyChanged(nameof(PoderLogin));
            }
        }
        /// <summary>
        /// Unlike every other Poder flag, this one starts at -1 rather than 0, so a freshly
        /// constructed empleado carries -1 here until a caller assigns it.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private sbyte _poderlogin = -1;
        
        [JsonProperty, Column(DbType = "tinyint(1)")] 
        public sbyte PoderMantener
        {
            get => _podermantener;
            set
            {
                if (_podermantener == value) return;
                _podermantener = value;
                OnPropertyChanged(nameof(PoderMantener));
            }
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private sbyte _podermantener = 0;
        
        [JsonProperty, Column(DbType = "tinyint(1)")] 
        public sbyte PoderPDA
        {
            get => _poderpda;
            set
            {
                if (_poderpda == value) return;
                _poderpda = value;
                OnPropertyChanged(nameof(PoderPDA));
            }
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]private sbyte _poderpda = 0;
        
        /// <summary>
        /// Same 60-character, not-null column as Telefono in cliente.
        /// </summary>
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
        
     }
}
