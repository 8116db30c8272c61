/*
 * Maps one option row, keyed by a string ID, whose value can sit in several typed columns: a blob,
 * a text column, a varchar, a decimal, an integer and a second binary column, plus a tinyint flag.
 * FreeSql reads and writes the row through the Column attributes, and Newtonsoft.Json serializes
 * only the members marked [JsonProperty]. Each setter compares the new value with the stored one
 * and returns early when they are equal. As a result, OnPropertyChanged from DataTableBase fires
 * only on a real change.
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
	/// <summary>
	/// OptIn keeps the private backing fields out of JSON, and DisableSyncStructure stops FreeSql
	/// from creating or altering the table from this class.
	/// </summary>
	[JsonObject(Newtonsoft.Json.MemberSerialization.OptIn)]
	[Table(DisableSyncStructure = true)]
    public class opcion : DataTableBase
    {

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private  string id;

        [JsonProperty]
		[Column(StringLength = 80, IsPrimary = true, IsNullable = false)]
		public  string ID
		{
			get { return id; }
			set
			{
				// The comparison is ordinal, so it is case-sensitive: changing "abc" to "ABC"
				// counts as a change and raises the event.
				if (string.Equals(this.id, value, StringComparison.Ordinal))
					return;
				this.id = value;
				OnPropertyChanged("ID");
			}
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private  byte[] blobValor;

		[JsonProperty]
				[Column(DbType = "longblob")]
		public  byte[] BlobValor
		{
			get { return blobValor; }
			set
			{
				// object.Equals on arrays compares references. Assigning a new array with
				// identical bytes therefore still raises BlobValor, while assigning the same
				// instance again does not.
				if (object.Equals(this.blobValor, value))
					return;
				this.blobValor = value;
				OnPropertyChanged("BlobValor");
			}
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private  sbyte publico = 0;

		[JsonProperty]
				[Column(DbType = "tinyint(1)")]
		public  sbyte Publico
		{
			get { return publico; }
			set
			{
				if (this.publico == value)
					return;
				this.publico = value;
				OnPropertyChanged("Publico");
			}
        }
      

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private  decimal? decimalValor;

		[JsonProperty]
				[Column(DbType = "decimal(16,4)")]
		public  decimal? DecimalValor
		{
			get { return decimalValor; }
			set
			{
				// Decimal equality ignores trailing zeros, so replacing 1.0m with 1.00m is not a
				// change and raises nothing. Null equals only null.
				if (Nullable.Equals(this.decimalValor, value))
					return;
                this.decimalValor = value;
				OnPropertyChanged("DecimalValor");
			}
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private  string textValor;

		[JsonProperty]
				[Column(StringLength = -2)]
		public  string TextValor
		{
			get { return textValor; }
			set
			{
				if (string.Equals(this.textValor, value, StringComparison.Ordinal))
					return;
				this.textValor = value;
				OnPropertyChanged("TextValor");
			}
        }

		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private  byte[] enDeCodeValor;

		[JsonProperty]
				[Column(DbType = "blob")]
		public  byte[] EnDeCodeValor
		{
			get { return enDeCodeValor; }
			set
			{
				if (object.Equals(this.enDeCodeValor, value))
					return;
				this.enDeCodeValor = value;
				OnPropertyChanged("EnDeCodeValor");
			}
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private  long? integerValor;

		[JsonProperty]
		public  long? IntegerValor
		{
			get { return integerValor; }
			set
			{
				if (Nullable.Equals(this.integerValor, value))
					return;
                this.integerValor = value;
				OnPropertyChanged("IntegerValor");
			}
        }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private  string varCharValor;

		[JsonProperty]
				[Column(StringLength = 100)]
		public  string VarCharValor
		{
			get { return varCharValor; }
			set
			{
				if (string.Equals(this.varCharValor, value, StringComparison.Ordinal))
					return;
				this.varCharValor = value;
				OnPropertyChanged("VarCharValor");
			}
        }
       







	}
}
