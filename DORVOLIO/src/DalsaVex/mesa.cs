/*
 * Maps a table row keyed by the integer MesaNo, holding a lock flag, a state code, names in two
 * languages, a note and a SalonID. Each setter returns early on an unchanged value; otherwise it
 * stores the value and raises OnPropertyChanged with the property name. JSON carries only the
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
    public class mesa : DataTableBase
    {

        /// <summary>
        /// The initializer writes the field directly, so the default 0 never raises a change event.
        /// Setting MesaNo to 0 on a new object also returns early.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private  int mesaNo = 0;

        [JsonProperty]
		[Column(IsPrimary = true)]
		public  int MesaNo
		{
			get { return mesaNo; }
			set
			{
				if (this.mesaNo == value)
					return;
				this.mesaNo = value;
				OnPropertyChanged("MesaNo");
			}
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private  sbyte bloqueado = 0;

		/// <summary>
		/// The column is tinyint(1) but the property is typed sbyte, so any value from -128 to 127
		/// passes the setter; nothing here limits it to 0 and 1.
		/// </summary>
		[JsonProperty]
				[Column(DbType = "tinyint(1)")]
		public  sbyte Bloqueado
		{
			get { return bloqueado; }
			set
			{
				if (this.bloqueado == value)
					return;
				this.bloqueado = value;
				OnPropertyChanged("Bloqueado");
			}
        }

           
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private  sbyte estado = 0;

		[JsonProperty]
				[Column(DbType = "tinyint(4)")]
		public  sbyte Estado
		{
			get { return estado; }
			set
			{
				if (this.estado == value)
					return;
				this.estado = value;
				OnPropertyChanged("Estado");
			}
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private  string nombreCN;

		/// <summary>
		/// The column rejects NULL, so NombreCN and NombreES need a non-null string before the row
		/// is inserted. Their lengths are capped at 40 and 20 only by the Column attributes; the
		/// setters accept any length.
		/// </summary>
		[JsonProperty]
				[Column(StringLength = 40, IsNullable = false)]
		public  string NombreCN
		{
			get { return nombreCN; }
			set
			{
				if (string.Equals(this.nombreCN, value, StringComparison.Ordinal))
					return;
				this.nombreCN = value;
				OnPropertyChanged("NombreCN");
			}
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private  string nombreES;

		[JsonProperty]
				[Column(StringLength = 20, IsNullable = false)]
		public  string NombreES
		{
			get { return nombreES; }
			set
			{
				if (string.Equals(this.nombreES, value, StringComparison.Ordinal))
					return;
				this.nombreES = value;
				OnPropertyChanged("NombreES");
			}
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private  string observacion;

		[JsonProperty]
				[Column(IsNullable = false)]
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
        private  int salonID = 0;
       

		[JsonProperty]
		public  int SalonID
		{
			get { return salonID; }
			set
			{
				if (this.salonID == value)
					return;
				this.salonID = value;
				OnPropertyChanged("SalonID");
			}
        }







	}
}
