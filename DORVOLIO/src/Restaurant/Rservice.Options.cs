/*
 * Holds the data shapes nested in Rservice: a printer command, filter settings for listing desks,
 * a desk list paired with a count, a one-line string wrapper, and settings for order reports.
 */
using DORVOLIO.Models.Restaurant;
using System;
using System.Collections.Generic;

namespace DORVOLIO.Restaurant
{
    public partial class Rservice
    {
        public partial class PrintCommand
        {
            /// <summary>
            /// Newtonsoft.Json skips Message when serializing or deserializing, so only Printer and
            /// Command travel as JSON.
            /// </summary>
            [Newtonsoft.Json.JsonIgnoreAttribute]
            public string Message { get; set; }
            public string Printer { get; set; }
            public string Command { get; set; }
        }

        public class MesasOptions
        {
            public string Search { get; set; }
            /// <summary>
            /// CusGroupID and PageLimit are nullable, so leaving them unset is distinct from
            /// passing zero.
            /// </summary>
            public int? CusGroupID { get; set; }
            public int? PageLimit { get; set; }
            public bool OrderbyBusyDesk { get; set; }
            public string WhereSQL { get; set; }
            public bool IsSelectCusGroup2 { get; set; }
            public bool AllGroups { get; set; }
            public string CurrentCustomerID { get; set; }
        }

        public class DeskRes
        {
            public List<ResCustomersDto> DeskList { get; set; }
            public long DeskConut { get; set; }
        }

        public class ListString
        {
            public string Line { get; set; }
        }

        public class ReportOptions
        {
            public bool IsOrderListOnlyApp { get; set; }
            public bool IsReportHistory { get; set; }
            public bool IsReportMounth { get; set; }
            public bool IsReportHistoryByDay { get; set; }
            public OrderStatus? Status2 { get; set; }
            public DateTime? OrderDateStart { get; set; }
            public DateTime? OrderDateEnd { get; set; }
            /// <summary>
            /// Status starts as Paid unless the caller sets it, and the caller can set null to
            /// clear it.
            /// </summary>
            public OrderStatus? Status { get; set; } = OrderStatus.Paid;
            /// <summary>
            /// OrderDate2 starts as an empty string, not null.
            /// </summary>
            public string OrderDate2 { get; set; } = "";
        }
    }
}
