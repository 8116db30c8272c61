/*
 * Maps one row of the "Suppliers" table for FreeSql and for Newtonsoft.Json. Each column is a
 * private field behind a public property. The getter returns the field. The setter writes the
 * field and then calls the inherited OnPropertyChanged with the property's name, but only when the
 * new value differs. Because the class opts into JSON serialization, only members marked
 * JsonProperty are read or written, and every property declared here carries that mark. No setter
 * validates, trims or limits its input, so length and format rules are enforced only by the
 * database columns.
 */
using FreeSql.DataAnnotations;
using System;
using System.Diagnostics;
using DORVOLIO.Models.Dto;
using Newtonsoft.Json;
namespace DORVOLIO.Models.Restaurant
{
    /// <summary>
    /// 供应商表
    /// </summary>
    [Newtonsoft.Json.JsonObject(Newtonsoft.Json.MemberSerialization.OptIn), FreeSql.DataAnnotations.Table(Name ="Suppliers")]
    public class ResSuppliers : DataTableBase
    {
        /// <summary>
        /// Every backing field is hidden from the debugger, so the debugger shows each value once,
        /// through its property, instead of twice.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _Address;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _AddressNumber;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _City;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _CompanyName;
        /// <summary>
        /// Null means no amount has been set; a new instance starts with null here rather than
        /// zero.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal? _ConsumerOnPurchase;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _ContactName;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _ContactTitle;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _Country;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _Email;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _Fax;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _HomePage;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _LastPurchaseDate;
        /// <summary>
        /// Starts as null on a new instance, so "not set" can be told apart from zero days.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? _PayDays;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _Phone;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _Picture;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _PostalCode;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? _Prepaid;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _Region;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _Remark;
        /// <summary>
        /// Unlike the nullable fields, this starts at 0. On a fresh instance, assigning SupplierID
        /// = 0 therefore matches the field and raises no notification.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int _SupplierID;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _TaxNumber;

        /// <summary>
        /// Column lengths are database schema limits. FreeSql uses them to size the column, so a
        /// longer value may be rejected or truncated by the database on insert or update.
        /// </summary>
        [Column(StringLength = 60)]
        [JsonProperty]
        public string Address
        {
            // DebuggerStepThrough makes the debugger step over these one-line accessors instead of
            // into them, as with every accessor in this class.
            [DebuggerStepThrough]
            get
            {
                return this._Address;
            }
            [DebuggerStepThrough]
            set
            {
                // Setting a property to the value it already holds raises no notification, so
                // listeners see only real changes. object.Equals also treats two nulls as equal,
                // so null to null is silent.
                if (object.Equals(this._Address, value))
                {
                    return;
                }
                this._Address = value;
                // The field is written before OnPropertyChanged fires, so a handler that reads the
                // property sees the new value.
                OnPropertyChanged("Address");
            }
        }

        /// <summary>
        /// Kept apart from Address and allowed 50 characters, while Address allows 60.
        /// </summary>
        [Column(StringLength = 50)]
        [JsonProperty]
        public string AddressNumber
        {
            [DebuggerStepThrough]
            get
            {
                return this._AddressNumber;
            }
            [DebuggerStepThrough]
            set
            {
                if (object.Equals(this._AddressNumber, value))
                {
                    return;
                }
                this._AddressNumber = value;
                // The name passed to OnPropertyChanged is a plain string that must match the
                // property name exactly. Nothing checks it, so a misspelt name would notify
                // listeners about a property that does not exist. New properties should copy this
                // pattern with their own name.
                OnPropertyChanged("AddressNumber");
            }
        }

        /// <summary>
        /// City allows only 15 characters, the same limit as Country and Region.
        /// </summary>
        [Column(StringLength = 15)]
        [JsonProperty]
        public string City
        {
            [DebuggerStepThrough]
            get
            {
                return this._City;
            }
            [DebuggerStepThrough]
            set
            {
                // String comparison here is exact and case-sensitive, so changing "abc" to "ABC"
                // counts as a change and notifies, while assigning an equal string from another
                // source does not.
                if (object.Equals(this._City, value))
                {
                    return;
                }
                this._City = value;
                OnPropertyChanged("City");
            }
        }

        /// <summary>
        /// CompanyName is limited to 40 characters.
        /// </summary>
        [Column(StringLength = 40)]
        [JsonProperty]
        public string CompanyName
        {
            [DebuggerStepThrough]
            get
            {
                return this._CompanyName;
            }
            [DebuggerStepThrough]
            set
            {
                if (object.Equals(this._CompanyName, value))
                {
                    return;
                }
                this._CompanyName = value;
                OnPropertyChanged("CompanyName");
            }
        }

        /// <summary>
        /// Stored as decimal(19,4), which keeps four fractional digits, so a value such as 12.34567
        /// is stored with its fifth digit lost.
        /// </summary>
        [Column(DbType = "decimal(19,4)")]
        [JsonProperty]
        public decimal? ConsumerOnPurchase
        {
            [DebuggerStepThrough]
            get
            {
                return this._ConsumerOnPurchase;
            }
            [DebuggerStepThrough]
            set
            {
                // Comparing through object.Equals boxes the nullable. Null equals null, and a
                // value never equals null, so a change between null and a number always raises the
                // notification.
                if (object.Equals(this._ConsumerOnPurchase, value))
                {
                    // Decimal equality compares numeric value, not scale. If the field holds 5.00m
                    // and 5m is assigned, the values are equal, the setter returns here, and the
                    // field keeps 5.00m.
                    return;
                }
                this._ConsumerOnPurchase = value;
                OnPropertyChanged("ConsumerOnPurchase");
            }
        }

        /// <summary>
        /// ContactName and ContactTitle share the same 30-character limit.
        /// </summary>
        [Column(StringLength = 30)]
        [JsonProperty]
        public string ContactName
        {
            [DebuggerStepThrough]
            get
            {
                return this._ContactName;
            }
            [DebuggerStepThrough]
            set
            {
                if (object.Equals(this._ContactName, value))
                {
                    return;
                }
                this._ContactName = value;
                OnPropertyChanged("ContactName");
            }
        }

        [Column(StringLength = 30)]
        [JsonProperty]
        public string ContactTitle
        {
            [DebuggerStepThrough]
            get
            {
                return this._ContactTitle;
            }
            [DebuggerStepThrough]
            set
            {
                if (object.Equals(this._ContactTitle, value))
                {
                    return;
                }
                this._ContactTitle = value;
                OnPropertyChanged("ContactTitle");
            }
        }

        [Column(StringLength = 15)]
        [JsonProperty]
        public string Country
        {
            [DebuggerStepThrough]
            get
            {
                return this._Country;
            }
            [DebuggerStepThrough]
            set
            {
                if (object.Equals(this._Country, value))
                {
                    return;
                }
                this._Country = value;
                OnPropertyChanged("Country");
            }
        }

        /// <summary>
        /// StringLength = -1 asks FreeSql for an unbounded text column, so Email and HomePage have
        /// no length limit here.
        /// </summary>
        [Column(StringLength = -1)]
        [JsonProperty]
        public string Email
        {
            // As with every string property here, null is a legal value and is stored and
            // serialized as is.
            [DebuggerStepThrough]
            get
            {
                return this._Email;
            }
            [DebuggerStepThrough]
            set
            {
                if (object.Equals(this._Email, value))
                {
                    return;
                }
                this._Email = value;
                OnPropertyChanged("Email");
            }
        }

        /// <summary>
        /// Fax and Phone are stored as 24-character text rather than numbers, so leading zeros and
        /// separators are kept exactly as entered.
        /// </summary>
        [Column(StringLength = 24)]
        [JsonProperty]
        public string Fax
        {
            [DebuggerStepThrough]
            get
            {
                return this._Fax;
            }
            [DebuggerStepThrough]
            set
            {
                if (object.Equals(this._Fax, value))
                {
                    return;
                }
                this._Fax = value;
                OnPropertyChanged("Fax");
            }
        }

        /// <summary>
        /// Unbounded like Email, so no schema length check applies to HomePage.
        /// </summary>
        [Column(StringLength = -1)]
        [JsonProperty]
        public string HomePage
        {
            [DebuggerStepThrough]
            get
            {
                return this._HomePage;
            }
            [DebuggerStepThrough]
            set
            {
                if (object.Equals(this._HomePage, value))
                {
                    return;
                }
                this._HomePage = value;
                OnPropertyChanged("HomePage");
            }
        }

        /// <summary>
        /// The last purchase date is stored as text of up to 50 characters, not as a date type, so
        /// nothing here checks its format or lets the database sort it as a date.
        /// </summary>
        [Column(StringLength = 50)]
        [JsonProperty]
        public string LastPurchaseDate
        {
            [DebuggerStepThrough]
            get
            {
                return this._LastPurchaseDate;
            }
            [DebuggerStepThrough]
            set
            {
                // Since the value is plain text, two strings that mean the same date but are
                // written differently are not equal and raise a notification.
                if (object.Equals(this._LastPurchaseDate, value))
                {
                    return;
                }
                this._LastPurchaseDate = value;
                OnPropertyChanged("LastPurchaseDate");
            }
        }

        /// <summary>
        /// PayDays has no Column attribute, so FreeSql maps it by its defaults as a nullable
        /// integer column.
        /// </summary>
        [JsonProperty]
        public int? PayDays
        {
            [DebuggerStepThrough]
            get
            {
                return this._PayDays;
            }
            [DebuggerStepThrough]
            set
            {
                // Null and 0 are different values here: changing from null to 0 passes this check
                // and notifies, and 0 to 0 returns early.
                if (object.Equals(this._PayDays, value))
                {
                    return;
                }
                this._PayDays = value;
                OnPropertyChanged("PayDays");
            }
        }

        [Column(StringLength = 24)]
        [JsonProperty]
        public string Phone
        {
            [DebuggerStepThrough]
            get
            {
                return this._Phone;
            }
            [DebuggerStepThrough]
            set
            {
                if (object.Equals(this._Phone, value))
                {
                    return;
                }
                this._Phone = value;
                OnPropertyChanged("Phone");
            }
        }

        /// <summary>
        /// Picture is a 50-character text column, so in this mapping it cannot hold raw image data.
        /// </summary>
        [Column(StringLength = 50)]
        [JsonProperty]
        public string Picture
        {
            [DebuggerStepThrough]
            get
            {
                return this._Picture;
            }
            [DebuggerStepThrough]
            set
            {
                if (object.Equals(this._Picture, value))
                {
                    return;
                }
                this._Picture = value;
                OnPropertyChanged("Picture");
            }
        }

        /// <summary>
        /// PostalCode is limited to 10 characters and kept as text, so leading zeros are preserved.
        /// </summary>
        [Column(StringLength = 10)]
        [JsonProperty]
        public string PostalCode
        {
            [DebuggerStepThrough]
            get
            {
                return this._PostalCode;
            }
            [DebuggerStepThrough]
            set
            {
                if (object.Equals(this._PostalCode, value))
                {
                    return;
                }
                this._PostalCode = value;
                OnPropertyChanged("PostalCode");
            }
        }

        /// <summary>
        /// Like PayDays, Prepaid has no Column attribute and is mapped by FreeSql's defaults as a
        /// nullable integer. Null and 0 stay distinct.
        /// </summary>
        [JsonProperty]
        public int? Prepaid
        {
            [DebuggerStepThrough]
            get
            {
                return this._Prepaid;
            }
            [DebuggerStepThrough]
            set
            {
                if (object.Equals(this._Prepaid, value))
                {
                    return;
                }
                this._Prepaid = value;
                OnPropertyChanged("Prepaid");
            }
        }

        /// <summary>
        /// Region allows 15 characters.
        /// </summary>
        [Column(StringLength = 15)]
        [JsonProperty]
        public string Region
        {
            [DebuggerStepThrough]
            get
            {
                return this._Region;
            }
            [DebuggerStepThrough]
            set
            {
                if (object.Equals(this._Region, value))
                {
                    return;
                }
                this._Region = value;
                OnPropertyChanged("Region");
            }
        }

        /// <summary>
        /// Remark is capped at 50 characters, unlike the unbounded Email and HomePage columns.
        /// </summary>
        [Column(StringLength = 50)]
        [JsonProperty]
        public string Remark
        {
            [DebuggerStepThrough]
            get
            {
                return this._Remark;
            }
            [DebuggerStepThrough]
            set
            {
                if (object.Equals(this._Remark, value))
                {
                    return;
                }
                this._Remark = value;
                OnPropertyChanged("Remark");
            }
        }

        /// <summary>
        /// SupplierID has no Column attribute marking it as key or identity, so its mapping rests
        /// on FreeSql conventions or on DataTableBase.
        /// </summary>
        [JsonProperty]
        public int SupplierID
        {
            [DebuggerStepThrough]
            get
            {
                return this._SupplierID;
            }
            [DebuggerStepThrough]
            set
            {
                // A plain int cannot be null, so == is enough here; the nullable properties use
                // object.Equals instead.
                if (this._SupplierID == value)
                {
                    // Returning here keeps a repeated assignment of the same ID from producing a
                    // change notification.
                    return;
                }
                this._SupplierID = value;
                OnPropertyChanged("SupplierID");
            }
        }

        /// <summary>
        /// TaxNumber is text of up to 50 characters, so letters, separators and leading zeros are
        /// stored unchanged.
        /// </summary>
        [Column(StringLength = 50)]
        [JsonProperty]
        public string TaxNumber
        {
            [DebuggerStepThrough]
            get
            {
                return this._TaxNumber;
            }
            [DebuggerStepThrough]
            set
            {
                if (object.Equals(this._TaxNumber, value))
                {
                    return;
                }
                this._TaxNumber = value;
                // As in every setter, the field is already updated when this call is made, so the
                // notification always reflects the stored value.
                OnPropertyChanged("TaxNumber");
            }
        }

        

    }


}
