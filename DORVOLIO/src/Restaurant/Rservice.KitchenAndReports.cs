using DORVOLIO.EnumsRes;
using DORVOLIO.Models.Dto;
using DORVOLIO.Models.Restaurant;
using DORVOLIO.Services;
using Newtonsoft.Json.Linq;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;

namespace DORVOLIO.Restaurant
{
    public partial class Rservice
    {
        /// <summary>Settings cache of loadCfg, and when it was loaded.</summary>
        private JObject _cfgs;
        private DateTime? lasttime;
        public CloudPrintService CloudPrint { get; set; }
        /// <summary>Product pictures by UserCode.</summary>
        public static Dictionary<string, byte[]> ProductImages { get; } = new Dictionary<string, byte[]>();

        /// <summary>The configured printers (receipt, kitchen, kitchen II, bar), without blanks.</summary>
        private List<string> normalprints => new[] { GetConfig(ConfigKey.Printer), GetConfig(ConfigKey.PrinterCook), GetConfig(ConfigKey.PrinterCookII), GetConfig(ConfigKey.PrinterBar) }
            .Where(a => !string.IsNullOrWhiteSpace(a)).Distinct().ToList();

        private PrintSetting printsetting => new PrintSetting { TableConsignment = GetConfig(ConfigKey.Printer), CheckoutPrinter = GetConfig(ConfigKey.Printer) };

        private class PrintSetting
        {
            public string TableConsignment { get; set; }
            public string CheckoutPrinter { get; set; }
        }

        /// <summary>
        /// Kitchen/bar ticket of one print type: the lines marked with that type, each with what it
        /// still has to send (PrnQty: a dish is one line of the order), sent to the printer of the
        /// type; the marks are then cleared.
        /// </summary>
        public async Task<List<PrintCommand>> PrintoneBig(PrintType prntype, PrintOptions options, Func<string, string, string, bool> 打印预览, bool cmdsOnly = false)
        {
            string PrintTypeStr = "", Printer = "";
            int PrinterLineWords = 42;
            选择打印机(prntype, false, ref PrintTypeStr, ref Printer, ref PrinterLineWords);
            var lines = GetTicketCookDetails(options.OrderID, prntype, GetConfigBool(ConfigKey.OrderByPrintGroup));
            if (lines.Count == 0) return new List<PrintCommand>();
            var title = $"{GetConfig("PrintStrDesk")}{options.CustomerInfo?.CompanyName}{Environment.NewLine}{DateTime.Now:dd/MM/yyyy HH:mm}{Environment.NewLine}";
            var printtxt = string.Join(Environment.NewLine, lines.Select(a => $"{a.PrnQty ?? 0:0.##} {a.ProductName}")) + Environment.NewLine;
            var foot = string.IsNullOrWhiteSpace(options.Remark) ? "" : options.Remark + Environment.NewLine;
            var cmds = new List<PrintCommand>();
            if (打印预览 != null && 打印预览(title + printtxt + foot, PrintTypeStr, Printer))
                cmds.Add(new PrintCommand(title + printtxt + foot));
            else
                cmds.AddRange(厨单分组打印(PrintTypeStr, Printer, "", title, printtxt, null, foot, cmdsOnly));
            await PrintProdDetailsToComanda(options.OrderID, prntype);
            return cmds;
        }

        /// <summary>Text of a value (null stays null).</summary>
        private static class Others
        {
            public static string GetString(object value) => value?.ToString();
        }

        /// <summary>Prints a ticket of the order on the given printer; true when every command was sent.</summary>
        private OrderPrinter Print => new OrderPrinter(this);

        private class OrderPrinter
        {
            readonly Rservice s;
            public OrderPrinter(Rservice s) { this.s = s; }
            public async Task<bool> Task(PrintType prntype, int orderID, string printer)
            {
                if (string.IsNullOrWhiteSpace(printer)) return false;
                var cmds = await s.BuildTicket(orderID, prntype, new PrintOptions { OrderID = orderID }, false, (a, b, c) => false, printer);
                return cmds.All(a => string.IsNullOrEmpty(a.Message));
            }
        }

        /// <summary>Menu with what the order already holds: quantity, remark and action of each product, and the price of the customer's group.</summary>
        public List<ResOrdersMenu> NewOrdersMenu(int? orderID, List<ResOrdersMenu> menus)
        {
            var details = fsql.Select<ResOrderDetails>().Where(a => a.OrderID == orderID).ToList();
            var customerID = fsql.Select<ResOrders>().Where(a => a.OrderID == orderID).First(a => a.CustomerID);
            var group = fsql.Select<ResCustomersLite>().Where(a => a.CustomerID == customerID).First(a => a.CusGroup);
            var usePrice2 = group != null && (fsql.Select<CusGroupName>().Where(a => a.CusGroupID == group).First(a => a.UsePrice2) ?? false);
            return menus.Select(m =>
            {
                var lines = details.Where(d => d.UserCode == m.UserCode).ToList();
                var item = m.MemberwiseCloneMenu();
                item.UnitPrice = usePrice2 ? m.UnitPrice2 : m.UnitPrice;
                item.Quantity = lines.Count == 0 ? null : lines.Sum(d => d.Quantity ?? 0);
                item.Remark = lines.Select(d => d.Remark).FirstOrDefault(r => !string.IsNullOrEmpty(r));
                return item;
            }).ToList();
        }

        /// <summary>Menu for an order (the VB screens' name for GetOrdersMenu): every product, since the menu tiles are
        /// reused by position and UcOrderCtrl.SetItem shows those of the category chosen.</summary>
        public List<ResOrdersMenu> OrdersMenu(int? orderID, int? categoryID, string SearchText = null) => GetOrdersMenu(orderID, categoryID, SearchText, true);

        /// <summary>Today's report (OrderDateStart, default today; by month with IsReportMounth) from Orders, one ticket a row;
        /// with IsOrderListOnlyApp from the app's orders (ResAppOrders) alone.</summary>
        public List<ResReport> LoadReportDay(out List<string> uUIDs, ReportOptions o)
        {
            var (start, end) = ReportRange(o);
            var status = o.Status;
            var list = o.IsOrderListOnlyApp
                ? fsql.Select<ResAppOrders>().Where(a => a.OrderDate >= start && a.OrderDate < end).WhereIf(status != null, a => a.Status == status)
                    .OrderBy(a => a.OrderDate).ToList(a => new ResReport { TicketCount = 1 })
                : fsql.Select<ResOrders>()
                .Where(a => a.OrderDate >= start && a.OrderDate < end)
                .WhereIf(status != null, a => a.Status == status)
                .OrderBy(a => a.OrderDate)
                .ToList(a => new ResReport { TicketCount = 1 });
            uUIDs = list.Select(a => a.EInvoiceUUID).Where(a => !string.IsNullOrEmpty(a)).ToList();
            list.ForEach(GetFacturaInfo);
            return list;
        }

        /// <summary>The same report from Orders_hitory; with IsReportHistoryByDay one row a day, its tickets counted.</summary>
        public List<ResReport> LoadReportHistory(out List<string> uUIDs, ReportOptions o)
        {
            var (start, end) = ReportRange(o);
            var list = fsql.Select<Orders_hitory>()
                .Where(a => a.OrderDate >= start && a.OrderDate < end)
                .OrderBy(a => a.OrderDate)
                .ToList(a => new ResReport { TicketCount = 1 });
            uUIDs = list.Select(a => a.EInvoiceUUID).Where(a => !string.IsNullOrEmpty(a)).ToList();
            list.ForEach(GetFacturaInfo);
            if (o.IsReportHistoryByDay)
                list = list.GroupBy(a => a.OrderDate?.Date).Select(g => new ResReport
                {
                    OrderDate = g.Key,
                    TicketCount = g.Count(),
                    Cash = g.Sum(a => a.Cash),
                    VISA = g.Sum(a => a.VISA),
                    PayOthers = g.Sum(a => a.PayOthers),
                    Vouchers = g.Sum(a => a.Vouchers),
                    SubTotal = g.Sum(a => a.SubTotal),
                }).ToList();
            return list;
        }

        (DateTime, DateTime) ReportRange(ReportOptions o)
        {
            var start = (o.OrderDateStart ?? DateTime.Today).Date;
            if (o.IsReportMounth) start = new DateTime(start.Year, start.Month, 1);
            var end = o.OrderDateEnd?.Date.AddDays(1) ?? (o.IsReportMounth ? start.AddMonths(1) : start.AddDays(1));
            return (start, end);
        }

        /// <summary>Sold quantity per category (products with UnitsOnOrder above 0); UnitPrice holds the category's sales (price × units).</summary>
        public List<ResProducts> ProductCategoryUnitsOnOrder() => ProductUnitsOnOrderByCategory()
            .GroupBy(a => a.CategoryID)
            .Select(g => new ResProducts { CategoryID = g.Key, resCategories = g.First().resCategories, ProductName = g.First().resCategories?.CategoryName, UnitsOnOrder = g.Sum(a => a.UnitsOnOrder ?? 0), UnitPrice = g.Sum(a => a.UnitPrice * (decimal)(a.UnitsOnOrder ?? 0)) })
            .OrderByDescending(a => a.UnitsOnOrder)
            .ToList();
    }

    static class ResOrdersMenuCopy
    {
        public static ResOrdersMenu MemberwiseCloneMenu(this ResOrdersMenu m) => Newtonsoft.Json.JsonConvert.DeserializeObject<ResOrdersMenu>(Newtonsoft.Json.JsonConvert.SerializeObject(m));
    }
}
