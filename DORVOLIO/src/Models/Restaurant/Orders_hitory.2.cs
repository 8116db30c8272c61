/*
 * Defines the stored header of a past order, mapped to a table by FreeSql and written to JSON by
 * Newtonsoft.Json, plus a Products mapping that can load its order detail rows. Each property
 * setter compares the new value with its backing field and returns early if they are equal.
 * Otherwise it stores the value and calls OnPropertyChanged, which comes from DataTableBase, so
 * only real changes are announced. OrderDetail links an order to its Orders_hitory_Details rows
 * through OrderID, and ProductsRes1 links a product to ResOrderDetails rows through ProductID.
 */
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using DORVOLIO.Models.Dto;
using DORVOLIO.Models.Entity;
using System;
using System.ComponentModel;
using System.Collections.Generic;

namespace DORVOLIO.Models.Restaurant
{
    /// <summary>
    /// With OptIn, only members marked JsonProperty are written or read as JSON; all other
    /// properties are skipped.
    /// </summary>
    [JsonObject(MemberSerialization.OptIn)]
    public class Orders_hitory : DataTableBase
    {
        private DateTime? _OrderDate;
        private int _OrderID;
        private string _CustomerID;
        private int? _FacturaID;
        private decimal? _SubTotal;
        private string _PayMode;
        private decimal? _Cash;
        private decimal? _VISA;
        private decimal? _Vouchers;
        private decimal? _PayOthers;
        private string _txtInvoice;
        private int? _Body;
        private DateTime? _OrderTime;
        private DateTime? _RequiredDate;
        private DateTime? _ShippedDate;
        private string _Remark;
        private string _ibnumber = null;
        private string _EInvoiceUUID;
        private string _EInvoiceNote;
        private string _EInvoiceNumber;
        /// <summary>
        /// Stays null until it is assigned or filled by a FreeSql navigation load.
        /// </summary>
        private List<Orders_hitory_Details> _OrderDetail;

        [JsonProperty]

        [DisplayName("日期")]
        public DateTime? OrderDate
        {
            get => _OrderDate;
            set
            {
                // Nullable comparison treats two nulls as equal, so setting null over null raises
                // no notification.
                if (_OrderDate == value)
                    return;
                _OrderDate = value;


                OnPropertyChanged(nameof(OrderDate));
            }
        }

        /// <summary>
        /// OrderID is the primary key, and the Navigate("OrderID") on OrderDetail matches detail
        /// rows against it.
        /// </summary>
        [JsonProperty]
        [FreeSql.DataAnnotations.Column(IsPrimary = true)]
        [DisplayName("流水号")]
        public int OrderID
        {
            get => _OrderID;
            set
            {
                // Reads through the getter instead of the field; the result is the same because
                // the getter just returns _OrderID.
                if (OrderID == value)
                    return;
                _OrderID = value;


                OnPropertyChanged(nameof(OrderID));
            }
        }

        [DisplayName("台号/客户")]
        [JsonProperty]
        public string CustomerID
        {
            get => _CustomerID;
            set
            {
                if (_CustomerID == value)
                    return;
                _CustomerID = value;


                OnPropertyChanged(nameof(CustomerID));
            }
        }
        [DisplayName("发票")]
        [JsonProperty]
        public int? FacturaID
        {
            get => _FacturaID;
            set
            {
                if (_FacturaID == value)
                    return;
                _FacturaID = value;


                OnPropertyChanged(nameof(FacturaID));
            }
        }
        /// <summary>
        /// When FreeSql creates or syncs the table, this column gets type decimal(19,4), which has
        /// four digits after the point.
        /// </summary>
        [FreeSql.DataAnnotations.Column(DbType = "decimal(19,4)")]
        [JsonProperty]
        [DisplayName("合计")]
        public decimal? SubTotal
        {
            get => _SubTotal;
            set
            {
                if (_SubTotal == value)
                    return;
                _SubTotal = value;


                OnPropertyChanged(nameof(SubTotal));
            }
        }
        /// <summary>
        /// StringLength sets the maximum column length FreeSql uses for this string column.
        /// </summary>
        [DisplayName("付款方式")]
        [JsonProperty]
        [FreeSql.DataAnnotations.Column(StringLength = 50)]
        public string PayMode
        {
            get => _PayMode;
            set
            {
                if (_PayMode == value)
                    return;
                _PayMode = value;

                OnPropertyChanged(nameof(PayMode));
            }
        }
        [DisplayName("现金")]
        [Column(DbType = "decimal(19,4)")]
        [JsonProperty]
        public decimal? Cash
        {
            get => _Cash;
            set
            {
                if (_Cash == value)
                    return;
                _Cash = value;

                OnPropertyChanged(nameof(Cash));
            }
        }
        [DisplayName("VISA")]
        [Column(DbType = "decimal(19,4)")]
        [JsonProperty]
        public decimal? VISA
        {
            get => _VISA;
            set
            {
                if (_VISA == value)
                    return;
                _VISA = value;


                OnPropertyChanged(nameof(VISA));
            }
        }
        /// <summary>
        /// Vouchers has no JsonProperty, so under OptIn it is left out of JSON. It also has no
        /// DbType, so FreeSql maps it with its default decimal type, unlike Cash, VISA and
        /// PayOthers.
        /// </summary>
        [DisplayName("代金券")]
        public decimal? Vouchers
        {
            get => _Vouchers;
            set
            {
                if (_Vouchers == value)
                    return;
                _Vouchers = value;


                OnPropertyChanged(nameof(Vouchers));
            }
        }
        [DisplayName("其他")]
        [Column(DbType = "decimal(19,4)")]
        [JsonProperty]
        public decimal? PayOthers
        {
            get => _PayOthers;
            set
            {
                if (_PayOthers == value)
                    return;
                _PayOthers = value;


                OnPropertyChanged(nameof(PayOthers));
            }
        }
        [Column(StringLength = 150)]
        [JsonProperty]
        [DisplayName("发票抬头")]
        public string txtInvoice
        {
            get => _txtInvoice;
            set
            {
                if (_txtInvoice == value)
                    return;
                _txtInvoice = value;


                OnPropertyChanged(nameof(txtInvoice));
            }
        }
        [JsonProperty]
        [DisplayName("人数")]
        public int? Body
        {
            get => _Body;
            set
            {
                if (_Body == value)
                    return;
                _Body = value;


                OnPropertyChanged(nameof(Body));
            }
        }
        [JsonProperty]
        [DisplayName("单据时间")]
        public DateTime? OrderTime
        {
            get => _OrderTime;
            set
            {
                if (_OrderTime == value)
                    return;
                _OrderTime = value;


                OnPropertyChanged(nameof(OrderTime));
            }
        }
        /// <summary>
        /// RequiredDate uses the same display name as OrderTime, so the two look identical anywhere
        /// DisplayName is shown.
        /// </summary>
        [JsonProperty]
        [DisplayName("单据时间")]
        public DateTime? RequiredDate
        {
            get => _RequiredDate;
            set
            {
                if (_RequiredDate == value)
                    return;
                _RequiredDate = value;


                OnPropertyChanged(nameof(RequiredDate));
            }
        }
        [JsonProperty]
        [DisplayName("送餐时间")]
        public DateTime? ShippedDate
        {
            get => _ShippedDate;
            set
            {
                if (_ShippedDate == value)
                    return;
                _ShippedDate = value;


                OnPropertyChanged(nameof(ShippedDate));
            }
        }
        /// <summary>
        /// In FreeSql, StringLength = -1 maps the column to the database's unbounded text type
        /// instead of a fixed length.
        /// </summary>
        [DisplayName("备注")]
        [JsonProperty, FreeSql.DataAnnotations.Column(StringLength = -1)]
        public string Remark
        {
            get => _Remark;
            set
            {
                if (_Remark == value)
                    return;
                _Remark = value;


                OnPropertyChanged(nameof(Remark));
            }
        }
        /// <summary>
        /// IsIgnore leaves ibnumber out of the table, while JsonProperty keeps it in JSON, so its
        /// value only survives through serialization.
        /// </summary>
        [JsonProperty, FreeSql.DataAnnotations.Column(IsIgnore = true)]
        public string ibnumber
        {
            get => _ibnumber;
            set
            {
                if (_ibnumber == value)
                    return;
                _ibnumber = value;


                OnPropertyChanged(nameof(ibnumber));
            }
        }

        [JsonProperty, FreeSql.DataAnnotations.Column(StringLength = 450)]
        [DisplayName("电子发票UUID")]
        public string EInvoiceUUID
        {
            get => _EInvoiceUUID;
            set
            {
                if (_EInvoiceUUID == value)
                    return;
                _EInvoiceUUID = value;


                OnPropertyChanged(nameof(EInvoiceUUID));
            }
        }

        [JsonProperty, FreeSql.DataAnnotations.Column(StringLength = 450)]
        [DisplayName("电子发票Note")]

        public string EInvoiceNote
        {
            get => _EInvoiceNote;
            set
            {
                if (_EInvoiceNote == value)
                    return;
                _EInvoiceNote = value;


                OnPropertyChanged(nameof(EInvoiceNote));
            }
        }
        [JsonProperty, FreeSql.DataAnnotations.Column(StringLength = 100)]
        [DisplayName("电子发票号码")]
        public string EInvoiceNumber
        {
            get => _EInvoiceNumber;
            set
            {
                if (_EInvoiceNumber == value)
                    return;
                _EInvoiceNumber = value;


                OnPropertyChanged(nameof(EInvoiceNumber));
            }
        }

        /// <summary>
        /// FreeSql loads detail rows whose OrderID matches this order's key. Marking the property
        /// virtual lets FreeSql override it when lazy loading is turned on.
        /// </summary>
        [JsonProperty, FreeSql.DataAnnotations.Navigate("OrderID")]
        public virtual List<Orders_hitory_Details> OrderDetail
        {
            get => _OrderDetail;
            set
            {
                // For a List, Equals compares references. Assigning a new list with the same items
                // still raises a notification, and changing items inside the current list raises
                // none.
                if (Equals(_OrderDetail, value))
                    return;

                _OrderDetail = value;
                OnPropertyChanged(nameof(OrderDetail));

            }
        }

    }
    /// <summary>
    /// Maps onto the existing Products table. DisableSyncStructure stops FreeSql from changing that
    /// table's schema for this type.
    /// </summary>
    [FreeSql.DataAnnotations.Table(Name = "Products", DisableSyncStructure = true)]
    public class ProductsRes1 : DORVOLIO.Models.Entity.Products
    {
        private List<ResOrderDetails> OrderDetailss_;

        /// <summary>
        /// Loads ResOrderDetails rows whose ProductID matches this product's key.
        /// </summary>
        [FreeSql.DataAnnotations.Navigate("ProductID")]
        public virtual List<ResOrderDetails> OrderDetailss
        {
            get => OrderDetailss_;
            set
            {
                // As with OrderDetail, only assigning a different list instance raises a
                // notification.
                if (Equals( OrderDetailss_, value))
                    return;

                OrderDetailss_ = value;
                OnPropertyChanged(nameof(OrderDetailss));

            }
        }
    }
}
