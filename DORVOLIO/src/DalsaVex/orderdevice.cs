/*
 * Maps a row keyed by a three-character OrderID that holds a nullable employee id, the last
 * content and its time, an order number and a station id. Each setter returns early when the value
 * is unchanged; otherwise it stores the value and raises OnPropertyChanged. Only [JsonProperty]
 * members reach JSON.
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
    public class orderdevice : DataTableBase
    {

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private  string orderID;

        /// <summary>
        /// The key is limited to 3 characters and may not be NULL, so an OrderID such as "A01" must
        /// be set before the row can be saved.
        /// </summary>
        [JsonProperty]
		[Column(StringLength = 3, IsPrimary = true, IsNullable = false)]
		public  string OrderID
		{
			get { return orderID; }
			set
			{
				if (string.Equals(this.orderID, value, StringComparison.Ordinal))
					return;
				this.orderID = value;
				OnPropertyChanged("OrderID");
			}
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private  short? empleadoID;

		[JsonProperty]
		public  short? EmpleadoID
		{
			get { return empleadoID; }
			set
			{
				// short? lets the row carry no employee. Going from null to 0 counts as a change,
				// because Nullable.Equals tells the two apart.
				if (Nullable.Equals(this.empleadoID, value))
					return;
                this.empleadoID = value;
				OnPropertyChanged("EmpleadoID");
			}
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private  string lastContent;

		[JsonProperty]
				[Column(StringLength = 80)]
		public  string LastContent
		{
			get { return lastContent; }
			set
			{
				if (string.Equals(this.lastContent, value, StringComparison.Ordinal))
					return;
				this.lastContent = value;
				OnPropertyChanged("LastContent");
			}
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private  DateTime? lastTime;

		[JsonProperty]
				[Column(DbType = "datetime")]
		public  DateTime? LastTime
		{
			get { return lastTime; }
			set
			{
				if (Nullable.Equals(this.lastTime, value))
					return;
                this.lastTime = value;
				OnPropertyChanged("LastTime");
			}
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private  string orderNumber;

		[JsonProperty]
				[Column(StringLength = 20)]
		public  string OrderNumber
		{
			get { return orderNumber; }
			set
			{
				if (string.Equals(this.orderNumber, value, StringComparison.Ordinal))
					return;
				this.orderNumber = value;
				OnPropertyChanged("OrderNumber");
			}
        }
        /// <summary>
        /// StationID is a non-nullable short that starts at 0, so an unset station is written as 0
        /// rather than NULL.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private  short stationID = 0;

		[JsonProperty]
		public  short StationID
		{
			get { return stationID; }
			set
			{
				if (this.stationID == value)
					return;
				this.stationID = value;
				OnPropertyChanged("StationID");
			}
        }







	}
}
