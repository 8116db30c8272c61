using System;
using System.Diagnostics;
using Newtonsoft.Json;
using FreeSql.DataAnnotations;
using DORVOLIO.Models.Dto;
using System.ComponentModel;

namespace DORVOLIO.Models.Restaurant
{
    /// <summary>
    /// Only members marked JsonProperty are serialised, so the Orderss and groupName navigations
    /// never appear in JSON. DisableSyncStructure stops FreeSql from creating or altering the
    /// Customers table.
    /// </summary>
    [JsonObject(MemberSerialization.OptIn)]
    [Table(Name = "Customers", DisableSyncStructure = true)]
    public class ResCustomersDto:DataTableBase
    {
        #region 属性声明

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _CustomerID;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _CompanyName;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _Phone;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _Address;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _City;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _Color;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? _CusGroup;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _Status;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? _OrderID;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private DateTime? _RequiredDate;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _ShipType;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal _SubTotal;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _SubTotalFormat;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _ShipCustomerID;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _ShipCustomerStr;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _ShipCustomerInfo;

        private string pic;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool _Synced;

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _Picture;

        #endregion
        /// <summary>
        /// The string CustomerID is the primary key. It is also the key that orders link to through
        /// the Orderss navigation.
        /// </summary>
        [JsonProperty]
        [Column(IsPrimary = true)]
        public string CustomerID
        {
            get => _CustomerID;
            set {
                // Every setter returns early on an equal value, so re-assigning the same data
                // raises no change notification. The comparison is ordinal, so a value that
                // differs only in case counts as a change.
                if (string.Equals(_CustomerID, value, StringComparison.Ordinal))
                    {
                        return;
                    }

                _CustomerID = value;
                OnPropertyChanged("CustomerID");
            }
        }
        [JsonProperty]
        public string CompanyName
        {
            get => _CompanyName;
            set {
                if (string.Equals(_CompanyName, value, StringComparison.Ordinal))
                    {
                        return;
                    }

                _CompanyName = value;
                OnPropertyChanged("CompanyName");
            }
        }
        [JsonProperty]
        public string Phone
        {
            get => _Phone;
            set {
                if (string.Equals(_Phone, value, StringComparison.Ordinal))
                    {
                        return;
                    }

                _Phone = value;
                OnPropertyChanged("Phone");
            }
        }
        [JsonProperty]
        public string Address
        {
            get => _Address;
            set {
                if (string.Equals(_Address, value, StringComparison.Ordinal))
                    {
                        return;
                    }

                _Address = value;
                OnPropertyChanged("Address");
            }
        }
        [JsonProperty]
        public string City
        {
            get => _City;
            set {
                if (string.Equals(_City, value, StringComparison.Ordinal))
                    {
                        return;
                    }

                _City = value;
                OnPropertyChanged("City");
            }
        }
        /// <summary>
        /// Colour values longer than 128 characters do not fit the mapped column.
        /// </summary>
        [JsonProperty]
        [Column(StringLength = 128)]
        public string Color
        {
            get => _Color;
            set {
                if (string.Equals(_Color, value, StringComparison.Ordinal))
                    {
                        return;
                    }

                _Color = value;
                OnPropertyChanged("Color");
            }
        }
        /// <summary>
        /// The group navigation is resolved from this value. A null value means no group, which
        /// shows as the fallback label.
        /// </summary>
        [JsonProperty]
        public int? CusGroup
        {
            get => _CusGroup;
            set {
                if (Nullable.Equals(_CusGroup, value))
                    {
                        return;
                    }

                _CusGroup = value;
                OnPropertyChanged("CusGroup");
            }
        }
        [JsonProperty]
        public string CusGroupname
        {
            // Falls back to "SinGroup" whenever groupName is null, either because the customer has
            // no group or because the navigation was never loaded. Setting CusGroup alone does not
            // refresh this label; only assigning groupName does.
            get => groupName?.CusGroupname??"SinGroup";
        }
        /// <summary>
        /// Status and the order and shipping fields below are IsIgnore. They are serialised to JSON
        /// but never read from or written to the table, so they only carry display values.
        /// </summary>
        [JsonProperty]
        [Column(IsIgnore = true)]
        public string Status
        {
            get => _Status;
            set {
                if (string.Equals(_Status, value, StringComparison.Ordinal))
                    {
                        return;
                    }

                _Status = value;
                OnPropertyChanged("Status");
            }
        }
        [JsonProperty]
        [Column(IsIgnore = true)]
        public int? OrderID
        {
            get => _OrderID;
            set {
                if (Nullable.Equals(_OrderID, value))
                    {
                        return;
                    }

                _OrderID = value;
                OnPropertyChanged("OrderID");
            }
        }
        [JsonProperty]
        [Column(IsIgnore = true)]
        public DateTime? RequiredDate
        {
            get => _RequiredDate;
            set {
                if (Nullable.Equals(_RequiredDate, value))
                    {
                        return;
                    }

                _RequiredDate = value;
                OnPropertyChanged("RequiredDate");
            }
        }
        [JsonProperty]
        [Column(IsIgnore = true)]
        public string ShipType
        {
            get => _ShipType;
            set {
                if (string.Equals(_ShipType, value, StringComparison.Ordinal))
                    {
                        return;
                    }

                _ShipType = value;
                OnPropertyChanged("ShipType");
            }
        }
        [JsonProperty]
        [Column(IsIgnore = true)]
        public decimal SubTotal
        {
            get => _SubTotal;
            set {
                // Decimal equality ignores scale, so setting 1.00 after 1.0 counts as no change.
                // The field keeps 1.0 and no notification is raised.
                if (Equals(_SubTotal, value))
                    {
                        return;
                    }

                _SubTotal = value;
                OnPropertyChanged("SubTotal");
            }
        }
        [JsonProperty]
        [Column(IsIgnore = true)]
        public string SubTotalFormat
        {
            get => _SubTotalFormat;
            set {
                if (string.Equals(_SubTotalFormat, value, StringComparison.Ordinal))
                    {
                        return;
                    }

                _SubTotalFormat = value;
                OnPropertyChanged("SubTotalFormat");
            }
        }
        [JsonProperty]
        [Column(IsIgnore = true)]
        public string ShipCustomerID
        {
            get => _ShipCustomerID;
            set {
                if (string.Equals(_ShipCustomerID, value, StringComparison.Ordinal))
                    {
                        return;
                    }

                _ShipCustomerID = value;
                OnPropertyChanged("ShipCustomerID");
            }
        }
        [JsonProperty]
        [Column(IsIgnore = true)]
        public string ShipCustomerStr
        {
            get => _ShipCustomerStr;
            set {
                if (string.Equals(_ShipCustomerStr, value, StringComparison.Ordinal))
                    {
                        return;
                    }

                _ShipCustomerStr = value;
                OnPropertyChanged("ShipCustomerStr");
            }
        }
        [JsonProperty]
        [Column(IsIgnore = true)]
        public string ShipCustomerInfo
        {
            get => _ShipCustomerInfo;
            set {
                if (string.Equals(_ShipCustomerInfo, value, StringComparison.Ordinal))
                    {
                        return;
                    }

                _ShipCustomerInfo = value;
                OnPropertyChanged("ShipCustomerInfo");
            }
        }

        /// <summary>
        /// PIC is not mapped to a column. The ordinal check returns early before SetProperty, so an
        /// unchanged value never reaches it.
        /// </summary>
        [JsonProperty]
        [Column(IsIgnore = true)]
        [DisplayName("图片")]
        public string PIC { get => pic; set { if (string.Equals(pic, value, StringComparison.Ordinal)) return; SetProperty(ref pic, value); } }

        [JsonProperty]
        [Column(IsIgnore = true)]
        [DisplayName("同步标识")]
        public bool Synced
        {
            get => _Synced;
            set {
                if (this._Synced == value) return;
                _Synced = value;
                OnPropertyChanged("Synced");
            }
        }

        /// <summary>
        /// StringLength -1 asks FreeSql for an unbounded text column. Unlike PIC, this picture
        /// value is stored in the table.
        /// </summary>
        [DisplayName("图片")]
        [JsonProperty]
        [Column(StringLength = -1)]
        public string Picture
        {
            set
            {
                if (_Picture == value)
                    return;
                _Picture = value;
                OnPropertyChanged("Picture");
            }
            get => _Picture;
        }

        #region 导航
        
        /// <summary>
        /// 客户订单(OneToMany)
        /// </summary>
        [Navigate(nameof(ResOrders.CustomerID))]
        public virtual System.Collections.Generic.List<ResOrders> Orderss { get => _Orderss; set {
				// List does not override Equals, so this is a reference check. Assigning the same
				// list instance after changing its contents raises nothing. The navigation is
				// loaded through ResOrders.CustomerID matching this CustomerID.
				if (object.Equals(_Orderss, value)) return;
				_Orderss = value;
				OnPropertyChanged("Orderss");
		}}  
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private System.Collections.Generic.List<ResOrders> _Orderss;
		
				
        /// <summary>
        /// 属于客户组(ManagyToOne)
        /// </summary>
        [Navigate(nameof(CusGroup))]
        public virtual CusGroupName groupName { get => _CusGroupName; set {
				// Changing the group raises CusGroupname as well as groupName, because
				// CusGroupname has no setter and is computed from this navigation. Without the
				// first notification, bound group labels would stay stale.
				if (object.Equals(_CusGroupName, value)) return;
				_CusGroupName = value;
				OnPropertyChanged("CusGroupname");
				OnPropertyChanged("groupName");
		}}  
		
		[DebuggerBrowsable(DebuggerBrowsableState.Never)]
		private CusGroupName _CusGroupName;
		
				#endregion
    }

    /// <summary>
    /// Response shape for customer lookups. It carries CusGroupname as a plain string rather than
    /// the computed entity property.
    /// </summary>
    public class ResCustomersRequests 	
    {	
        public class RootTables	
        {	
            public System.Collections.Generic.List<Tables> data { get; set; }	
            public int code { get; set; }	
            public string message { get; set; }	
        }	

        public class Tables	
        {	
            public string CustomerID { get; set; }	
            public string Phone { get; set; }	
            public int? CusGroup { get; set; }	
            public string CusGroupname { get; set; }	
        }	
    }
}
