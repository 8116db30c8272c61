#region using
using DORVOLIO.Models.ModelsInterface;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using static FreeSql.Internal.GlobalFilter;
#pragma warning disable 8632
#pragma warning disable 8618
#pragma warning disable 8600
#endregion
namespace DORVOLIO.Models.Dto
{
    public class ResReport : DataTableBase
    {
        /// <summary>
        /// OrderID is the primary key of the row.
        /// </summary>
        [JsonProperty, DisplayName("订单号")]
        [FreeSql.DataAnnotations.Column(IsPrimary = true)]
        public int OrderID
        {
            get => _OrderID;
            set => SetProperty(ref _OrderID, value);
        }
        int _OrderID;

        [JsonProperty, DisplayName("日期")]
        public DateTime? OrderDate
        {
            get => _OrderDate;
            // OrderDateStr and OrderDateStrES are computed from OrderDate, so they must be
            // re-announced here or bound views keep the old text.
            set => SetProperty(ref _OrderDate, value, onChanged: () => { OnPropertyChanged(nameof(OrderDateStr)); OnPropertyChanged(nameof(OrderDateStrES)); });
        }
        DateTime? _OrderDate = null;

        [JsonProperty, DisplayName("日期")]
        public DateTime? RequiredDate
        {
            get => _RequiredDate;
            // OrderDateStrFull reads RequiredDate, not OrderDate, so only this setter refreshes
            // it.
            set => SetProperty(ref _RequiredDate, value, onChanged: () => OnPropertyChanged(nameof(OrderDateStrFull)));
        }
        DateTime? _RequiredDate = null;

        /// <summary>
        /// Shows the date, plus the historical amount in brackets only when HisTotal exceeds
        /// SubTotal; e.g. OrderDate 2024-03-05, SubTotal 80, HisTotal 95.5 gives "2024-03-05
        /// (95.50)". A null date with a higher HisTotal still yields " (95.50)".
        /// </summary>
        [JsonProperty, DisplayName("日期")]
        public string OrderDateStr => (OrderDate == null ? "" : ((DateTime)OrderDate).ToString("yyyy-MM-dd")) + (HisTotal > SubTotal ? $" ({HisTotal:N2})" : "");

        /// <summary>
        /// Same rule as OrderDateStr but in day/month/year order; keep the two in step when
        /// changing the HisTotal condition.
        /// </summary>
        [JsonProperty, DisplayName("Fecha")]
        public string OrderDateStrES => (OrderDate == null ? "" : ((DateTime)OrderDate).ToString("dd/MM/yyyy")) + (HisTotal > SubTotal ? $" ({HisTotal:N2})" : "");

        /// <summary>
        /// Empty string when RequiredDate is null; otherwise minutes precision, e.g. "2024-03-05
        /// 21:40".
        /// </summary>
        [JsonProperty, DisplayName("Fecha")]
        public string OrderDateStrFull => RequiredDate == null ? "" : ((DateTime)RequiredDate).ToString("yyyy-MM-dd HH:mm");

        /// <summary>
        /// A zero count shows as blank rather than "Ticket:0".
        /// </summary>
        [JsonProperty, DisplayName("Ticket")]
        public string TicketCountStr => TicketCount == 0 ? "" : $"Ticket:{TicketCount}";

        [JsonProperty, DisplayName("Ticket")]
        public long TicketCount
        {
            get => _TicketCount;
            // TicketCountStr depends on this value and has to be re-announced on change.
            set => SetProperty(ref _TicketCount, value, onChanged: () => OnPropertyChanged(nameof(TicketCountStr)));
        }
        long _TicketCount = 0;

        [JsonProperty, DisplayName("台号")]
        public string CustomerID
        {
            get => _CustomerID;
            set => SetProperty(ref _CustomerID, value);
        }
        string _CustomerID = null;

        [JsonProperty, DisplayName("发票"), FreeSql.DataAnnotations.Column(StringLength = 100)]
        public string InvoiceLabel
        {
            get => _InvoiceLabel;
            // Written by hand instead of through SetProperty because FacturaIDStr must also be
            // raised; the early return keeps an unchanged value from raising anything.
            set
            {
                if (string.Equals(_InvoiceLabel, value)) return;
                _InvoiceLabel = value;
                // FacturaIDStr is raised before InvoiceLabel itself; both are needed for bound
                // views to update.
                OnPropertyChanged(nameof(FacturaIDStr)); OnPropertyChanged(nameof(InvoiceLabel));
            }
        }
        string _InvoiceLabel;

        [JsonProperty, DisplayName("发票号")]
        public int? FacturaID
        {
            get => _FacturaID;
            set
            {
                // object.Equals compares the nullable values, so null to null counts as unchanged
                // and raises nothing.
                if (object.Equals(_FacturaID, value)) return;
                _FacturaID = value;
                OnPropertyChanged(nameof(FacturaIDStr)); OnPropertyChanged(nameof(FacturaID));
            }
        }
        int? _FacturaID = null;

        /// <summary>
        /// A null label becomes empty and a null number interpolates as nothing, so both null gives
        /// ""; label "A" with number 12 gives "A12".
        /// </summary>
        [JsonProperty, DisplayName("发票")]
        public string FacturaIDStr => $"{InvoiceLabel??""}{FacturaID}";

        [JsonProperty, DisplayName("金额"), FreeSql.DataAnnotations.Column(DbType = "decimal(19,4)")]
        public decimal SubTotal
        {
            get => _SubTotal;
            // SubTotal feeds the HisTotal comparison in both date strings, so changing it must
            // refresh them too.
            set => SetProperty(ref _SubTotal, value, onChanged: () => { OnPropertyChanged(nameof(OrderDateStr)); OnPropertyChanged(nameof(OrderDateStrES)); });
        }
        decimal _SubTotal = 0;

        [JsonProperty, DisplayName("现金"), FreeSql.DataAnnotations.Column(DbType = "decimal(19,4)")]
        public decimal Cash
        {
            get => _Cash;
            set => SetProperty(ref _Cash, value);
        }
        decimal _Cash = 0;

        [JsonProperty, FreeSql.DataAnnotations.Column(DbType = "decimal(19,4)")]
        public decimal VISA
        {
            get => _VISA;
            set => SetProperty(ref _VISA, value);
        }
        decimal _VISA = 0;

        [JsonProperty, DisplayName("其他"), FreeSql.DataAnnotations.Column(DbType = "decimal(19,4)")]
        public decimal PayOthers
        {
            get => _PayOthers;
            set => SetProperty(ref _PayOthers, value);
        }
        decimal _PayOthers = 0;

        [JsonProperty, DisplayName("饭票"), FreeSql.DataAnnotations.Column(DbType = "decimal(19,4)")]
        public decimal Vouchers
        {
            get => _Vouchers;
            set => SetProperty(ref _Vouchers, value);
        }
        decimal _Vouchers = 0;

        [JsonProperty, DisplayName("状态"), FreeSql.DataAnnotations.Column(StringLength = 50)]
        public string Status
        {
            get => _Status;
            set => SetProperty(ref _Status, value);
        }
        string _Status;

        [JsonProperty, DisplayName("历史金额"), FreeSql.DataAnnotations.Column(DbType = "decimal(19,4)")]
        public decimal HisTotal
        {
            get => _HisTotal;
            // Same reason as SubTotal: HisTotal decides whether the bracketed amount appears in
            // both date strings.
            set => SetProperty(ref _HisTotal, value, onChanged: () => { OnPropertyChanged(nameof(OrderDateStr)); OnPropertyChanged(nameof(OrderDateStrES)); });
        }
        decimal _HisTotal = 0;

        [JsonProperty]
        public string ShipCity
        {
            get => _ShipCity;
            set => SetProperty(ref _ShipCity, value);
        }
        string _ShipCity = null;

        [JsonProperty, DisplayName("电子发票UUID")]
        public string EInvoiceUUID
        {
            get => _EInvoiceUUID;
            set => SetProperty(ref _EInvoiceUUID, value);
        }
        string _EInvoiceUUID = null;

        [JsonProperty, DisplayName("电子发票备注")]
        public string EInvoiceNote
        {
            get => _EInvoiceNote;
            set => SetProperty(ref _EInvoiceNote, value);
        }
        string _EInvoiceNote = null;

        [JsonProperty, DisplayName("电子发票")]
        public string EInvoiceNumber
        {
            get => _EInvoiceNumber;
            set => SetProperty(ref _EInvoiceNumber, value);
        }
        string _EInvoiceNumber = null;

        /// <summary>
        /// Has no JsonProperty attribute, unlike the neighbouring fields.
        /// </summary>
        [DisplayName("税率")]
        public string IvaDetalles
        {
            get => _IvaDetalles;
            set => SetProperty(ref _IvaDetalles, value);
        }
        string _IvaDetalles = null;

        [JsonProperty, FreeSql.DataAnnotations.Column(StringLength = 150)]
        [DisplayName("发票抬头")]
        public string txtInvoice
        {
            get => _txtInvoice;
            set => SetProperty(ref _txtInvoice, value);
        }
        string _txtInvoice = null;

        [JsonProperty, FreeSql.DataAnnotations.Column(StringLength = 150)]
        [DisplayName("发票名称")]
        public string InvoiceTitle
        {
            get => _InvoiceTitle; 
            set => SetProperty(ref _InvoiceTitle, value);
        }
        string _InvoiceTitle;
    }
    /// <summary>
    /// Export row: the money totals from the base plus already formatted text columns.
    /// </summary>
    public class ResReportExport : ResReportTotalBase
    {
        public string Date
        {
            get => _Date; 
            set => SetProperty(ref _Date, value);
        }
        string _Date;
        public string Title
        {
            get => _Title;
            set => SetProperty(ref _Title, value);
        }
        string _Title;
        public string Factura
        {
            get => _Factura;
            set => SetProperty(ref _Factura, value);
        }
        string _Factura;
        public string Mesa
        {
            get => _Mesa;
            set => SetProperty(ref _Mesa, value);
        }
        string _Mesa;
    }
    /// <summary>
    /// Per-group totals row; TicketCount and Body are counts added to the shared money columns.
    /// </summary>
    public class ResReportTotal : ResReportTotalBase
    {
        [JsonProperty]
        public long TicketCount
        {
            get => _TicketCount;
            set => SetProperty(ref _TicketCount, value);
        }
        long _TicketCount;

        [JsonProperty]
        public long Body
        {
            get => _Body;
            set => SetProperty(ref _Body, value);
        }
        long _Body;
    }
    /// <summary>
    /// Shared payment split columns, stored as decimal(19,4) like the matching fields in ResReport.
    /// </summary>
    public class ResReportTotalBase : DataTableBase
    {
        [JsonProperty, FreeSql.DataAnnotations.Column(DbType = "decimal(19,4)")]
        public decimal SubTotal
        {
            get => _SubTotal;
            set => SetProperty(ref _SubTotal, value);
        }
        decimal _SubTotal = 0;

        [JsonProperty, FreeSql.DataAnnotations.Column(DbType = "decimal(19,4)")]
        public decimal Cash
        {
            get => _Cash;
            set => SetProperty(ref _Cash, value);
        }
        decimal _Cash = 0;

        [JsonProperty, FreeSql.DataAnnotations.Column(DbType = "decimal(19,4)")]
        public decimal VISA
        {
            get => _VISA;
            set => SetProperty(ref _VISA, value);
        }
        decimal _VISA = 0;

        [JsonProperty, FreeSql.DataAnnotations.Column(DbType = "decimal(19,4)")]
        public decimal PayOthers
        {
            get => _PayOthers;
            set => SetProperty(ref _PayOthers, value);
        }
        decimal _PayOthers = 0;

        [JsonProperty, FreeSql.DataAnnotations.Column(DbType = "decimal(19,4)")]
        public decimal Vouchers
        {
            get => _Vouchers;
            set => SetProperty(ref _Vouchers, value);
        }
        decimal _Vouchers = 0;
    }

    /// <summary>
    /// Bundles the order lines and their totals for one report; the lists are plain fields and
    /// start as null.
    /// </summary>
    public class ResReportFull : DataTableBase
    {
        public List<ResReport> ResReport;
        public List<ResReportTotal> ResReportTotal;

        /// <summary>
        /// Defaults to 日报表.
        /// </summary>
        public 报表类型 报表类型 = 报表类型.日报表; // 内部勿用
        public string IvaDetalles
        {
            get => _IvaDetalles;
            set => SetProperty(ref _IvaDetalles, value);
        }
        string _IvaDetalles;
    }

    /// <summary>
    /// OptIn means only members marked JsonProperty are serialised.
    /// </summary>
    [JsonObject(MemberSerialization.OptIn)]
    [FreeSql.DataAnnotations.Table(Name = "Suppliers", DisableSyncStructure = true)]
    public class SuppliersNameOnly : DataTableBase
    {
        [JsonProperty]
        [FreeSql.DataAnnotations.Column(IsIdentity = true)]
        [DisplayName("序号")]
        public int SupplierID
        {
            get => _SupplierID;
            set => SetProperty(ref _SupplierID, value);
        }
        int _SupplierID;

        [JsonProperty]
        [DisplayName("名称")]
        public string CompanyName
        {
            get => _CompanyName;
            set => SetProperty(ref _CompanyName, value);
        }
        string _CompanyName;

        [JsonProperty]
        [DisplayName("隐藏")]
        public bool? hide
        {
            get => _hide;
            set => SetProperty(ref _hide, value);
        }
        bool? _hide;
    }
}
