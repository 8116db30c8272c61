/*
 * Maps a row holding Cantidad, ClaseID, a comment, a string ID, MenuID, MesaNo, names in two
 * languages and an unsigned OrdenNo. Unlike the sibling classes in this folder, no property here
 * carries IsPrimary. Each setter compares, returns early on equality, and otherwise stores the
 * value and raises OnPropertyChanged with the property name, so listeners see only real changes.
 * Newtonsoft.Json serializes just the [JsonProperty] members.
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
    public class pdacocina : DataTableBase
    {

        /// <summary>
        /// Cantidad is a short, so quantities range from -32768 to 32767, and the setter accepts
        /// negatives.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private  short cantidad = 0;

        [JsonProperty]
        public  short Cantidad
        {
            get { return cantidad; }
            set
            {
                if (this.cantidad == value)
                    return;
                this.cantidad = value;
                OnPropertyChanged("Cantidad");
            }
        }
        /// <summary>
        /// ClaseID starts at 1 rather than 0 and is assigned directly, without an event. Setting
        /// ClaseID = 1 on a new object returns early and raises nothing.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private  short claseID = 1;

		[JsonProperty]
		public  short ClaseID
		{
			get { return claseID; }
			set
			{
				if (this.claseID == value)
					return;
				this.claseID = value;
				OnPropertyChanged("ClaseID");
			}
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private  string comentario;

		/// <summary>
		/// The column rejects NULL and sets no length, so Comentario needs a non-null string before
		/// insert.
		/// </summary>
		[JsonProperty]
				[Column(IsNullable = false)]
		public  string Comentario
		{
			get { return comentario; }
			set
			{
				if (string.Equals(this.comentario, value, StringComparison.Ordinal))
					return;
				this.comentario = value;
				OnPropertyChanged("Comentario");
			}
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private  string id;

		[JsonProperty]
				[Column(StringLength = 40, IsNullable = false)]
		public  string ID
		{
			get { return id; }
			set
			{
				if (string.Equals(this.id, value, StringComparison.Ordinal))
					return;
				this.id = value;
				OnPropertyChanged("ID");
			}
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private  string menuID;

		/// <summary>
		/// MenuID is capped at 8 characters and NombreCN/NombreES at 80. The setters accept longer
		/// strings, so these limits apply only in the database mapping.
		/// </summary>
		[JsonProperty]
				[Column(StringLength = 8, IsNullable = false)]
		public  string MenuID
		{
			get { return menuID; }
			set
			{
				if (string.Equals(this.menuID, value, StringComparison.Ordinal))
					return;
				this.menuID = value;
				OnPropertyChanged("MenuID");
			}
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private  int mesaNo = 0;

		[JsonProperty]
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
        private  string nombreCN;

		[JsonProperty]
				[Column(StringLength = 80, IsNullable = false)]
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
				[Column(StringLength = 80, IsNullable = false)]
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
        
        /// <summary>
        /// uint keeps OrdenNo non-negative, from 0 to 4294967295. It starts at 0 without a change
        /// event.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private  uint ordenNo = 0U;

		[JsonProperty]
		public  uint OrdenNo
		{
			get { return ordenNo; }
			set
			{
				if (this.ordenNo == value)
					return;
				this.ordenNo = value;
				OnPropertyChanged("OrdenNo");
			}
        }








	}
}
