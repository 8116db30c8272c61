#region using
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
    /// <summary>
    /// Export row: the money totals from the base plus already formatted text columns.
    /// </summary>
    public class ResReportExport : ResReportTotalBase
    {
        /// <summary>
        /// These text columns hold values that are already formatted for output, so no date or
        /// number parsing happens here, and each stays null until it is set.
        /// </summary>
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
        /// <summary>
        /// The counts are long rather than decimal and carry no column type, so FreeSql maps them
        /// with its default for long.
        /// </summary>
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
        /// <summary>
        /// decimal(19,4) keeps four decimal places and up to fifteen integer digits, so a value
        /// such as 12.34567 cannot be stored exactly and the database rounds or cuts the fifth
        /// place.
        /// </summary>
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
        /// <summary>
        /// These are public fields rather than properties, so assigning them does not go through
        /// SetProperty.
        /// </summary>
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
        /// <summary>
        /// IsIdentity lets the database assign SupplierID on insert. With DisableSyncStructure set,
        /// FreeSql does not create or alter the Suppliers table from this class, so these columns
        /// must already exist there.
        /// </summary>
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

        /// <summary>
        /// hide is nullable, so a row can carry no value at all, which is separate from false.
        /// </summary>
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
