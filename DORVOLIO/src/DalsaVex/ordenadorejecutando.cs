/*
 * Maps a row keyed by an unsigned 64-bit MysqlID that holds an employee name, a computer name, two
 * nullable timestamps, a note and a ProgramaID enum value. All setters share one pattern: compare
 * with the stored value, return when equal, and otherwise store it and raise OnPropertyChanged
 * with the property name. FreeSql maps the columns, and Newtonsoft.Json serializes only the
 * [JsonProperty] members.
 */
using System;
using FreeSql;
using FreeSql.DataAnnotations;
using System.Diagnostics;
using Newtonsoft.Json;
using DORVOLIO.Models.Dto;
using Newtonsoft.Json.Linq;
namespace DalsaVex
{
	[JsonObject(Newtonsoft.Json.MemberSerialization.OptIn)]
	[Table(DisableSyncStructure = true)]
    public class ordenadorejecutando : DataTableBase
    {
       
        /// <summary>
        /// ulong keeps the key unsigned. The initial 0 is assigned directly, so no change event
        /// fires for it.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private  ulong mysqlID = 0UL;

        [JsonProperty]
        [Column(IsPrimary = true)]
        public ulong MysqlID
        {
            get { return mysqlID; }
            set
            {
                if (this.mysqlID == value) return;
                this.mysqlID = value;
                OnPropertyChanged("MysqlID");
            }
        }

        
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private  string empleadoNombre;

		/// <summary>
		/// StringLength 18 bounds only the column; the setter does not enforce it and accepts a
		/// name of any length.
		/// </summary>
		[JsonProperty]
				[Column(StringLength = 18, IsNullable = false)]
		public  string EmpleadoNombre
		{
			get { return empleadoNombre; }
			set
			{
				if (string.Equals(this.empleadoNombre, value, StringComparison.Ordinal))
					return;
				this.empleadoNombre = value;
				OnPropertyChanged("EmpleadoNombre");
			}
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private  DateTime? lastTiempo;

		/// <summary>
		/// A datetime column with no fractional precision keeps whole seconds. A value such as
		/// 10:00:00.7 can therefore read back different from what was set, and the Nullable.Equals
		/// check then sees a change.
		/// </summary>
		[JsonProperty]
				[Column(DbType = "datetime")]
		public  DateTime? LastTiempo
		{
			get { return lastTiempo; }
			set
			{
				// Nullable.Equals treats two nulls as equal and null versus any date as different,
				// so clearing a set time raises LastTiempo.
				if (Nullable.Equals(this.lastTiempo, value))
					return;
                this.lastTiempo = value;
				OnPropertyChanged("LastTiempo");
			}
		}
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private  DateTime? loginTiempo;

		[JsonProperty]
				[Column(DbType = "datetime")]
		public  DateTime? LoginTiempo
		{
			get { return loginTiempo; }
			set
			{
				if (Nullable.Equals(this.loginTiempo, value))
					return;
                this.loginTiempo = value;
				OnPropertyChanged("LoginTiempo");
			}
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private  string observacion;

		[JsonProperty]
				[Column(StringLength = -1, IsNullable = false)]
		public  string Observacion
		{
			get { return observacion; }
			set
			{
				if (string.Equals(this.observacion, value, StringComparison.Ordinal))
					return;
				this.observacion = value;
				OnPropertyChanged("Observacion");
			}
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private  string ordenadorNombre;

		[JsonProperty]
				[Column(StringLength = 16, IsNullable = false)]
		public  string OrdenadorNombre
		{
			get { return ordenadorNombre; }
			set
			{
				if (string.Equals(this.ordenadorNombre, value, StringComparison.Ordinal))
					return;
				this.ordenadorNombre = value;
				OnPropertyChanged("OrdenadorNombre");
			}
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private  ordenadorejecutandoPROGRAMAID programaID;

		/// <summary>
		/// On insert FreeSql writes the SQL literal 'DalsaVext' into this column instead of the
		/// property's value, so the enum value set here is not what an insert stores.
		/// </summary>
		[JsonProperty]
				[Column(InsertValueSql = "'DalsaVext'")]
		public  ordenadorejecutandoPROGRAMAID ProgramaID
		{
			get { return programaID; }
			set
			{
				if (this.programaID == value)
					return;
				this.programaID = value;
				OnPropertyChanged("ProgramaID");
			}
        }
        






	}
}
