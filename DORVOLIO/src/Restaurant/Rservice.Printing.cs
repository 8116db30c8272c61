/*
 * Builds printable restaurant output and also holds the product data access. PrintIt is the entry
 * point. It validates the request and fills a PrintOptions with the order remark. It then emits
 * one label command per order line, renders the day report through PrintDayReport, or hands off to
 * the ticket builders, collecting the resulting PrintCommand objects in a PrintRelust.
 * PrintDayReport picks the target printer and its column width through 选择打印机, lays out text
 * sections, and either returns them for preview or sends them to the Printer_ESC_POS service.
 * PrintAuto(int, ...) assigns a FacturaID or AlbaranID to an order, the test methods send fixed
 * output, and the product methods wrap FreeSql queries on ResProducts.
 */
using DORVOLIO.Model;
using DORVOLIO.Models;
using DORVOLIO.Models.Dto;
using DORVOLIO.Models.Restaurant;
using DORVOLIO.Services;
using FreeSql;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Threading.Tasks;

namespace DORVOLIO.Restaurant
{
	public partial class Rservice
	{
        /// <summary>
        /// 打印盘点
        /// </summary>
        public PrintCommand PrintDayReport(DORVOLIO.EnumsRes.PrintType prntype, PrintOptions options, DateTime orderDate1, Func<string, string, string, bool> 打印预览, bool cmdsOnly = false, ResReportFull datas = null)
        {
            // Only checked-out orders from orderDate1 are reported. The history, monthly and
            // app-only switches are copied from the global G settings, so the same call gives
            // different data depending on configuration.
            var reportInput = new ReportOptions
            {
                Status = OrderStatus.已结账,
                OrderDateStart = orderDate1,
                OrderDate2 = "",
                IsOrderListOnlyApp = G.isOrderListOnlyApp,
                IsReportMounth = G.isReportMounth,
                IsReportHistory = G.isReportHistory,
                IsReportHistoryByDay = G.isReportHistoryByDay,
            };
            // A caller-supplied report skips LoadReport entirely, and reportInput is then unused;
            // PrintIt does this when it already holds the data.
            var report = datas ?? LoadReport(reportInput);

            string ticket_txt;
            string PrintTypeStr = "";
            // Printer and PrinterLineWords are only starting values: 选择打印机 overwrites the printer
            // name and derives the width from it, so 48 survives only when the name carries no
            // width and no halving rule applies.
            string Printer = G.CFG_Printer;
            int PrinterLineWords = 48;
            选择打印机(prntype, false, ref PrintTypeStr, ref Printer, ref PrinterLineWords);

            // 基本信息
            var doubleLine = "=";
            // Every rule line is exactly one printer line wide: with 48 columns this is 48 '='
            // characters and a newline, so all widths below must stay consistent with
            // PrinterLineWords.
            doubleLine = doubleLine.PadRight(PrinterLineWords, '=') + Environment.NewLine;
            var line = "-";
            line = line.PadRight(PrinterLineWords, '-') + Environment.NewLine;

            string head = "";
            var head2 = "";
            var dateLine = "";
            string strHead = "";
            string guid = "";
            string companyName = "";
            // 小票抬头 fills head and head2 by reference; guid and companyName are passed as empty
            // strings by value, so nothing it might set in them comes back here.
            小票抬头(options, ref head, ref head2, guid, companyName);

            // Shows the print time, not the report date, as day/month/year with 24-hour time.
            var strDate = $"{DateTime.Now:dd/MM/yyyy HH:mm:ss}";
            // head2 is padded to the full width and followed by a blank line, so the date line
            // starts on its own row.
            head2 = head2.PadRight(PrinterLineWords, ' ') + Environment.NewLine + Environment.NewLine;

            dateLine = $"Fecha: {strDate}";
            dateLine = dateLine.PadRight(PrinterLineWords, ' ') + Environment.NewLine;

            if (options.Head != null)
                strHead = options.Head;
            // Padding even an empty head to full width keeps a blank row in the header.
            strHead = strHead.PadRight(PrinterLineWords, ' ') + Environment.NewLine;

            // The logo and the text header stay separate because PrnTicket takes them as separate
            // arguments; only the preview text joins them.
            string logo = head;
            string header = doubleLine;
            header += head2;
            header += dateLine;
            header += strHead;
            // When present, invoice details are framed by dashed rules and followed by an empty
            // line; a null or blank InvoiceInfo adds nothing.
            if (!string.IsNullOrWhiteSpace(options.InvoiceInfo))
                header += ($"{line}{options.InvoiceInfo}{line}{Environment.NewLine}");

            //===============================================================
            string body = "";

            char spChar = ' ';
            // The middle column takes whatever is left after the 23-char date and 10-char
            // subtotal. At 48 columns that is 15; a width below 33 leaves it none.
            var facturaWidth = Math.Max(PrinterLineWords - 23 - 10, 0);
            // The column headers use the same fixed widths as the rows below: 23 for the date, the
            // computed middle width, and 10 right-aligned for the subtotal.
            body += "Fecha ".PadRight(23, spChar);
            body += "Factura ".PadRight(facturaWidth, spChar);
            body += "Subtotal".PadLeft(10, spChar);
            body += Environment.NewLine;

            body += line;

            //===============================================================

            foreach (var item in report.ResReport)
            {
                // Each report row takes one line. PadRight never truncates, so a date string
                // longer than 23 characters pushes the later columns right.
                body += item.OrderDateStrES.PadRight(23, spChar);
                // A non-blank electronic invoice number wins; otherwise the numeric FacturaID is
                // shown (FacturaID 58 prints "58"), and an order with neither gets an empty
                // column.
                var Factura = !string.IsNullOrWhiteSpace(item.EInvoiceNumber) ? item.EInvoiceNumber : item.FacturaID?.ToString() ?? "";
                // GetSubStringList is given the middle-column width and the pad character, and its
                // result replaces Factura before it is appended.
                Factura = GetSubStringList(Factura, facturaWidth, spChar);
                body += Factura;
                // Subtotals are right-aligned in 10 columns with two decimals; in a culture using
                // '.' for decimals, 12.5 prints as "     12.50".
                body += item.SubTotal.ToString("N2").PadLeft(10, spChar);
                body += Environment.NewLine;
            }
            body += line;
            //===============================================================


            var ticket_foot = 票脚(options, "");

            //===============================================================
            //合计
            string sumStr = "";
            #region 报表
            // With PrintForeign on, the payment breakdown from the first ResReportTotal row is
            // printed before the tax lines. The labels are padded by hand so the 9-wide amounts
            // line up.
            if (GetConfigBool(DORVOLIO.EnumsRes.ConfigKey.PrintForeign))
            {
                sumStr += $"Cash       {格式化金额(report.ResReportTotal.First().Cash)}" + Environment.NewLine;
                sumStr += $"VISA       {格式化金额(report.ResReportTotal.First().VISA)}" + Environment.NewLine;
                sumStr += $"Otros      {格式化金额(report.ResReportTotal.First().PayOthers)}" + Environment.NewLine;
                sumStr += $"Tic. Res.  {格式化金额(report.ResReportTotal.First().Vouchers)}" + Environment.NewLine;
            }

            // Tax and base are split out of the gross SubTotal with the fixed factors 10/110 and
            // 100/110. A SubTotal of 110.00 gives Iva 10.00 and Base 100.00, which add back to
            // TOTAL apart from rounding.
            sumStr += $"Iva({GetConfigInt(DORVOLIO.EnumsRes.ConfigKey.APP_ReportIVA, 10)}%)   {格式化金额(report.ResReportTotal.First().SubTotal * 10 / 110)}" + Environment.NewLine;
            sumStr += $"Base      {格式化金额(report.ResReportTotal.First().SubTotal * 100 / 110)}" + Environment.NewLine;
            sumStr += $"TOTAL     {格式化金额(report.ResReportTotal.First().SubTotal)}" + Environment.NewLine;
            #endregion
            //===============================================================




            ticket_txt = logo +
                header +
                body +
                sumStr +
                Environment.NewLine +
                ticket_foot;




            // The preview callback gets the full text and null for its other two arguments.
            // Returning true means it handled the output, so only a text PrintCommand is returned
            // and nothing reaches the printer.
            if (打印预览(ticket_txt, null, null))
                return new PrintCommand(ticket_txt);

            // Otherwise the sections go to Printer_ESC_POS.PrnTicket separately, together with the
            // chosen printer and cmdsOnly, and its PrintCommand is returned as is.
            return Services.Printer_ESC_POS.PrnTicket(this, logo, header, body, sumStr, ticket_foot,
                /*output*/Printer, "9100", true, true, false, 0, null, cmdsOnly);
        }

        private void 选择打印机(DORVOLIO.EnumsRes.PrintType prntype, bool 专用发票打印机, ref string PrintTypeStr, ref string Printer, ref int PrinterLineWords)
        {
            // The printer comes from the print type first. The description lookup and the invoice
            // override below only adjust it, and the width is computed last so that it matches the
            // final printer name.
            Printer = ConventPrinterName(prntype);

            // If the enum value's description lookup throws, the label falls back to the
            // description of 接单.
            try
            {
                PrintTypeStr = EnumsTools.DescriptionAttr(prntype);
            }
            catch
            {
                PrintTypeStr = EnumsTools.DescriptionAttr(DORVOLIO.EnumsRes.PrintType.接单);
            }

            // With the dedicated invoice flag, both the printer and its label switch to the
            // invoice printer. PrintDayReport passes false, so it keeps the printer chosen by
            // type.
            if (专用发票打印机)
            {
                Printer = G.CFG_PrinterInvoice;
                PrintTypeStr = EnumsTools.DescriptionAttr(DORVOLIO.EnumsRes.PrintType.发票打印);
            }

            PrinterLineWords = 打印机每行字数(Printer, PrinterLineWords, prntype);
        }

        private string ConventPrinterName(DORVOLIO.EnumsRes.PrintType prntype)
        {
            // 厨房菜单 and 厨房单2单 share the first kitchen printer. Any type not listed, including
            // reports and tickets, goes to the main printer.
            var Printer = prntype switch
            {
                DORVOLIO.EnumsRes.PrintType.厨房菜单 => G.CFG_PrinterCook,
                DORVOLIO.EnumsRes.PrintType.厨房单2单 => G.CFG_PrinterCook,
                DORVOLIO.EnumsRes.PrintType.厨房菜单2 => G.CFG_PrinterCookII,
                DORVOLIO.EnumsRes.PrintType.吧台菜单 => G.CFG_PrinterBar,
                _ => G.CFG_Printer
            };

            Printer = Printer.Decrypt();
            return Printer;
        }

        private int 打印机每行字数(string Printer, int PrinterLineWords, DORVOLIO.EnumsRes.PrintType prntype)
        {
            // A name with ':' after its first character can carry the width. A third segment wins,
            // so "PRN:9100:32" gives 32. With only two segments, the second counts only when it is
            // shorter than three characters: "PRN:42" gives 42, while "PRN:9100" keeps the
            // incoming width.
            if (Printer.IndexOf(":") > 0)
            {
                var strPrinter = Printer.Split(':');
                PrinterLineWords = Convert.ToInt32(
                        strPrinter.Length > 2 && strPrinter[2] != null
                        ? strPrinter[2]
                        : strPrinter.Length > 1 && strPrinter[1] != null && strPrinter[1].Length < 3 ? strPrinter[1] : (object)PrinterLineWords);
            }
            else if (GetConfigBool(DORVOLIO.EnumsRes.ConfigKey.APP_PrinterCook40Column) && prntype switch
            {
                DORVOLIO.EnumsRes.PrintType.厨房单2单 => true,
                DORVOLIO.EnumsRes.PrintType.厨房菜单2 => true,
                DORVOLIO.EnumsRes.PrintType.吧台菜单 => true,
                _ => false
            })
            {
                // Names without ':' get half the width for the three listed kitchen and bar types
                // when APP_PrinterCook40Column is on. 48 becomes 24, and integer division drops
                // any remainder.
                PrinterLineWords = PrinterLineWords / 2;
            }

            return PrinterLineWords;
        }

        public string 格式化金额(decimal value)
        {
            // Amounts are shown with two decimals, right-aligned in 9 characters to fit the
            // summary labels. In a culture with ',' grouping, 1234.5 becomes " 1,234.50"; wider
            // values are not cut.
            return value.ToString("N2").PadLeft(9, ' ');
        }

        public bool PrintAuto(int OrderID, bool visa = false, bool prntxtInvoice = false, int miniFace = 100)
        {
            try
            {
                // Assigns numbers rather than printing: the order gets a FacturaID or an
                // AlbaranID, and true means a FacturaID was written. A miniFace of 100, the
                // default, forces visa, so a default call writes a FacturaID for any order that
                // has none.
                var labelSet = "";
                if (miniFace == 100)
                {
                    visa = true;
                }

                int? orderFacturaID = null;
                var isPrntxtInvoice = false;
                // Labelled mode needs both the PrintInvoicePaperNV setting and prntxtInvoice. The
                // non-short-circuit & still evaluates GetConfigBool when prntxtInvoice is false.
                if (GetConfigBool(DORVOLIO.EnumsRes.ConfigKey.PrintInvoicePaperNV) & prntxtInvoice)
                {
                    isPrntxtInvoice = true; //发票昵称要求连续
                    // In labelled mode an existing FacturaID counts only if the order also has an
                    // InvoiceLabel, so an order numbered without a label gets a new number from
                    // the labelled sequence.
                    orderFacturaID = fsql
                                .Select<ResOrders>()
                                .Where(a => a.OrderID == OrderID && a.FacturaID > 0 && a.InvoiceLabel.Length > 0)
                                .First(a => a.FacturaID);
                    var InvoiceIILabel = SQL_quiry1("SELECT kevalue FROM configWeb where keyname = 'InvoiceIILabel'");
                    // labelSet is an extra SET fragment appended to the update statements below.
                    // Single quotes in the configured label are doubled so the value stays inside
                    // its SQL string literal; outside labelled mode it is empty and adds nothing.
                    labelSet = isPrntxtInvoice ? ",InvoiceLabel='" + InvoiceIILabel?.Replace("'", "''") + "'" : "";
                }
                else
                {
                    orderFacturaID = fsql
                                    .Select<ResOrders>()
                                    .Where(a => a.OrderID == OrderID && a.FacturaID > 0)
                                    .First(a => a.FacturaID);
                }


                // An order lacking a FacturaID gets max+1, computed inside the UPDATE itself, with
                // 0 used when no order is numbered: max 57 gives 58, and an empty table gives 1.
                // In labelled mode the maximum is taken only over labelled orders, so labelled
                // numbers continue only from earlier labelled ones.
                if (visa && !orderFacturaID.HasValue)
                {
                    var sqlqry = "SELECT case when max(FacturaID) is null then 0 else max(FacturaID) end +1 FROM Orders";
                    if (isPrntxtInvoice)
                    {
                        sqlqry = "SELECT case when max(FacturaID) is null then 0 else max(FacturaID) end +1 FROM Orders where DATALENGTH(InvoiceLabel)>0";
                    }
                    SQL_quiry1(string.Format("Update Orders set FacturaID=({0}) {1} where OrderID={2}", sqlqry, labelSet, OrderID));
                    return true;
                }
                else if (visa && !orderFacturaID.HasValue)
                {
                    return false;
                }

                int? orderAlbaranID = 0;


                // An existing AlbaranID, like an existing FacturaID, means the order is already
                // numbered, and nothing more is written.
                var existingAlbaranID = fsql
                    .Select<ResOrders>()
                    .Where(a => a.OrderID == OrderID && a.AlbaranID > 0)
                    .First(a => a.AlbaranID);

                // Reached only with visa false, because visa with no FacturaID has already
                // returned, so miniFace is not 100 here. The day's totals cover orders in status
                // 结账中 or 已结账 whose RequiredDate falls on the server's current date, compared as
                // yyyy-mm-dd text.
                if (!existingAlbaranID.HasValue && !orderFacturaID.HasValue)
                {
                    var TotalAll = Convert.ToDecimal(SQL_quiry1("SELECT   case when sum( SubTotal)is null then 0 else sum( SubTotal) end FROM Orders where ([Status]='结账中' or [Status]='已结账') and CONVERT(varchar(100), RequiredDate, 23) =CONVERT(varchar(100), GETDATE (), 23)"));
                    var TotalInvoice = Convert.ToDecimal(SQL_quiry1("SELECT  case when sum( SubTotal)is null then 0 else sum( SubTotal) end   FROM Orders where ([Status]='结账中' or [Status]='已结账') and FacturaID<>0 and CONVERT(varchar(100), RequiredDate, 23) =CONVERT(varchar(100), GETDATE (), 23)"));

                    // The invoiced share is a percentage of the day's sales. 50 invoiced out of
                    // 200 gives 25, so a miniFace of 30 gives this order a FacturaID, while a
                    // miniFace of 20 gives it an AlbaranID instead.
                    var invoicedPercent = TotalInvoice / TotalAll * 100;
                    if (invoicedPercent < miniFace)
                    {
                        // newFID is the highest FacturaID over all orders plus one, with missing
                        // values counted as 0; unlike the visa path, it applies no label filter.
                        int newFID;

                        if (isPrntxtInvoice)
                        {
                            newFID = fsql
                                    .Select<ResOrders>()
                                    .Max<int>(a => a.FacturaID ?? 0) + 1;
                        }
                        else
                        {
                            newFID = fsql
                                .Select<ResOrders>()
                                .Max<int>(a => a.FacturaID ?? 0) + 1;
                        }


                        // The invoice number is written twice: first through FreeSql, then by raw
                        // SQL. The second write is needed because it also applies the InvoiceLabel
                        // fragment held in labelSet.
                        fsql.Update<ResOrders>()
                        .Set(a => a.FacturaID == newFID)
                        .Where(a => a.OrderID == OrderID)
                        .ExecuteAffrows();


                        SQL_quiry1(string.Format("Update Orders set FacturaID=({0}) {1} where OrderID={2}", newFID, labelSet, OrderID));

                        return true;
                    }
                    else
                    {
                        // Reached when the invoiced share already meets miniFace: the order gets
                        // the next delivery-note number instead.
                        orderAlbaranID = fsql
                                .Select<ResOrders>()
                                .Max<int>(a => a.AlbaranID ?? 0) + 1;
                        // The AlbaranID is written, but the method still falls through to return
                        // false, because true is returned only when a FacturaID is assigned.
                        SQL_quiry1(string.Format("Update Orders set AlbaranID=({0}) where OrderID={1}", orderAlbaranID, OrderID));
                    }
                }
            }
            catch
            {
            }
            // Any exception, including a failed query or update, is swallowed and reported as
            // false, the same result as for an order that was already numbered.
            return false;
        }
        /// <summary>
        /// 打印
        /// </summary>
        /// <param name="orderID">订单号</param>
        /// <param name="prntype">打印类型</param>
        /// <param name="forceEInvoice">强制电子发票</param>
        public async Task<PrintRelust> PrintIt(DORVOLIO.EnumsRes.PrintType prntype, int? orderID, string invoiceInfo, Func<string, string, string, bool> 打印预览, Action<int> onRefresh,
            bool forceEInvoice = false, int miniFace = 100, bool prnTicketFootNvLogo = false, DateTime? orderDate1 = null, string printer = null, bool cmdsOnly = false, ResReportFull datas = null, int? FinishOrderID = null)
        {
            // The result starts with an in-progress message that is replaced on success; the early
            // returns use other messages or null.
            var Result = new PrintRelust("打印中...");

            // Configuration is loaded lazily on first use, detected by the main printer setting
            // still being null.
            if (G.CFG_Printer == null) LazyInit();

            // Unless ready report data is supplied, only 日报表 may be called without an order ID;
            // every other type returns an error result here.
            if (datas == null && prntype != DORVOLIO.EnumsRes.PrintType.日报表 && orderID == null) return new PrintRelust("数据不合法");

            string ticket_txt = "";

            var options = new PrintOptions
            {
                OrderID = orderID ?? 0,
                ShipType = "",
                PaymentType = "",
                Remark = "",
                InvoiceInfo = invoiceInfo,
                MiniFace = miniFace,
                PrnTicketFootNvLogo = prnTicketFootNvLogo
            };

            // The remark is read only for a live order print: no supplied data, history mode off,
            // not one of the listed report or history types, and an order ID given.
            if (datas == null && !G.isReportHistory && prntype != DORVOLIO.EnumsRes.PrintType.IOS日报表 && prntype != DORVOLIO.EnumsRes.PrintType.APP日报表 && prntype != DORVOLIO.EnumsRes.PrintType.历史打印 && orderID != null)
            {
                //获取REMARK
                if (prntype != DORVOLIO.EnumsRes.PrintType.自动线上完成)
                {
                    // Orders finished through 自动线上完成 are read from ResAppOrders, all others from
                    // ResOrders. A missing order returns null rather than a PrintRelust, so
                    // callers must handle null; a failing count or remark query is ignored and the
                    // remark stays empty.
                    try
                    {
                        var res = fsql.Select<ResOrders>().Where(a => a.OrderID == options.OrderID).Count();
                        if (res == 0) return null;
                    }
                    catch
                    {
                    }

                    try
                    {
                        options.Remark = fsql.Select<ResOrders>().Where(a => a.OrderID == options.OrderID).First(a => a.Remark ?? "");
                    }
                    catch
                    {
                    }
                }
                else
                {
                    try
                    {
                        // Same existence check against ResAppOrders; a null Remark becomes an
                        // empty string.
                        var res = fsql.Select<ResAppOrders>().Where(a => a.OrderID == options.OrderID).Count();
                        if (res == 0) return null;
                    }
                    catch
                    {
                    }

                    try
                    {
                        options.Remark = fsql.Select<ResAppOrders>().Where(a => a.OrderID == options.OrderID).First(a => a.Remark ?? "");
                    }
                    catch
                    {
                    }
                }
            }

            // loadCfg runs after the order check, so an unknown order returns before any
            // configuration reload.
            loadCfg(false);

            #region 商品标签
            if (prntype == DORVOLIO.EnumsRes.PrintType.商品标签)
            {
                // Labels are built without touching the printer: each order line becomes one Label
                // command. With three lines the IDs read "ID:57[1/3]" to "ID:57[3/3]"; a single
                // line gets no counter.
                Result.Result = "标签打印";

                var reportData = GetLabelList(options.OrderID);

                int index = 0;
                foreach (var item in reportData)
                {
                    index++;
                    // The text fields pass through StripPermille before being joined with ‰;
                    // Quantity is inserted as is.
                    PrintCommand labels = new PrintCommand("Label",
                        $"ID:{options.OrderID}{(reportData.Count > 1 ? $"[{index}/{reportData.Count}]" : "")}‰" +
                        $"{StripPermille(item.ProductName)}‰" +
                        $"{StripPermille(item.Remark)}‰" +
                        $"{item.Quantity}‰" +
                        $"{StripPermille(item.UserCode)}");
                    Result.AddCommand(labels);
                }
                return Result;
            }
            #endregion

            // Supplied data always goes to the day report, whatever prntype is, using orderDate1
            // or today's date.
            if (datas != null)
            {

                Result.AddCommand(PrintDayReport(prntype, options, orderDate1 ?? DateTime.Now.Date, 打印预览, cmdsOnly, datas));
            }
            else switch (prntype)
            {
                // ticket_txt is still empty when it is passed to the PrintAuto overloads below.
                // BuildTicket and PrintAuto contribute several commands, the day report a single
                // one.
                case DORVOLIO.EnumsRes.PrintType.接单:
                    Result.AddCommands(await BuildTicket(options.OrderID, prntype, options, forceEInvoice, 打印预览, printer, cmdsOnly));
                    break;
                case DORVOLIO.EnumsRes.PrintType.自动页结账:
                    Result.AddCommands(await PrintAuto(options.OrderID, ticket_txt, options, 打印预览, onRefresh, cmdsOnly));
                    break;
                case DORVOLIO.EnumsRes.PrintType.日报表:
                    Result.AddCommand(PrintDayReport(prntype, options, orderDate1 ?? DateTime.Now.Date, 打印预览, cmdsOnly));
                    break;
                case DORVOLIO.EnumsRes.PrintType.IOS日报表:
                    Result.AddCommand(PrintDayReport(prntype, options, orderDate1 ?? DateTime.Now.Date, 打印预览, cmdsOnly));
                    break;
                case DORVOLIO.EnumsRes.PrintType.APP日报表:
                    Result.AddCommand(PrintDayReport(prntype, options, orderDate1 ?? DateTime.Now.Date, 打印预览, cmdsOnly));
                    break;
                case DORVOLIO.EnumsRes.PrintType.历史打印:
                    Result.AddCommand(PrintoneHistory(options.OrderID, prntype, options, forceEInvoice, 打印预览, cmdsOnly));
                    break;
                // In history mode, a reprint or app print is rebuilt by PrintoneHistory; otherwise
                // it is built like a new ticket.
                case DORVOLIO.EnumsRes.PrintType.Reprint:
                case DORVOLIO.EnumsRes.PrintType.APP打印:
                    if (G.isReportHistory || prntype == DORVOLIO.EnumsRes.PrintType.历史打印)
                    {
                        Result.AddCommand(PrintoneHistory(options.OrderID, prntype, options, forceEInvoice, 打印预览, cmdsOnly));
                    }
                    else
                    {
                        Result.AddCommands(await BuildTicket(options.OrderID, prntype, options, forceEInvoice, 打印预览, printer, cmdsOnly));
                    }
                    break;
                case DORVOLIO.EnumsRes.PrintType.自动线上完成:
                    // The app order's ticket is built first. When FinishOrderID is given, a
                    // PrintAuto run for that order follows, and its commands are appended after
                    // the ticket's.
                    Result.AddCommands(await BuildTicket(options.OrderID, prntype, options, forceEInvoice, 打印预览, printer, cmdsOnly, true));
                    if (FinishOrderID != null) Result.AddCommands(await PrintAuto(FinishOrderID.Value, ticket_txt, options, 打印预览, onRefresh, cmdsOnly, true));
                    break;
                case DORVOLIO.EnumsRes.PrintType.厨房吧台菜单2:
                    Result.AddCommands(await PrintAuto(options.OrderID, ticket_txt, options, 打印预览, onRefresh, cmdsOnly, true));
                    break;
                // Every other type, including kitchen and bar types not listed above, goes through
                // PrintAuto with forceEInvoice passed on.
                default:
                    Result.AddCommands(await PrintAuto(options.OrderID, ticket_txt, options, 打印预览, onRefresh, cmdsOnly, forceEInvoice: forceEInvoice));
                    break;
            }

            Result.Result = "打印完成";
            return Result;
        }
        /// <summary>
        /// The parameterless test prints to the APP_Printer setting read through GetConfig, not to
        /// G.CFG_Printer.
        /// </summary>
        public string 打印测试() => 打印测试(GetConfig(DORVOLIO.EnumsRes.ConfigKey.APP_Printer));

        public async Task 云打印测试()
        {
            // The fixed text is handed unchanged to LazyCloudPrint; no printer selection or width
            // logic is applied.
            var OutputData = "\u001B@\u001B!\u0008\u001D!\u0001\u001Ba\u0001RESTAURANTE EJEMPLO\r\n\u001Ba\0\u001B!\u0008\u001D!\0\u001Ba\u0001================================================\r\nNIE:X12345678Y\r\nCALLE EJEMPLO 1,CIUDAD,00000\r\nTel: 900000000\r\nMesa : 4\r\nTel: 4\r\n\r\nFecha: 27/09/2023                               \r\nFactura : 54                                    \r\n\u001B!\0\u001Ba\0\r\nCan Descripcion                     Pre    Suma\r\n------------------------------------------------\r\n1   Tres arroz frito fresco(p) *三鲜  3.50  3.50\r\n3   鸡肉盖饭                          5.00 15.00\r\n2   炒丝瓜                            0.00  0.00\r\n2   炒蒲瓜                            0.00  0.00\r\n2   炒菜籽头                          5.50 11.00\r\n2   炒大白菜                          5.50 11.00\r\n1   清炒香菇菜                        4.50  4.50\r\n1   红烧茄子                          5.50  5.50\r\n------------------------------------------------\r\n\u001B!\0\u001D!\u0001\u001Ba\u0002\r\nTOTAL     50.50\r\n\u001Ba\0\u001Ba\u0001\u001D!\0\r\nTipo    Base    IVA    Total\r\n10%    45.91    4.59    50.50\r\n\r\nGracias por su visita!\r\nHave a good day!\r\nRecargo de terraza ya salon inferio 10%\u001Bd\u0004\u001DVA\u0003";

            await LazyCloudPrint(OutputData);
        }

        public bool LazyPrintTaskList(DORVOLIO.EnumsRes.PrintType prntype, int orderID, string printer = null)
        {
            return false;
        }

        public string 打印测试(string printerName, bool enablePrintTaskList = false)
        {
            if (G.CFG_Printer == null) LazyInit();

            // With the queue enabled, the test is only queued through AddTaskList. A return of 1
            // gives a plain message; anything else appends [出错].
            if (enablePrintTaskList)
            {
                var added = AddTaskList(null, EnumsRes.打印队列格式.打印测试, printerName);
                return "使用打印队列 " + (added == 1 ? "" : "[出错]");
            }
            else
            {
                // Without the queue, the stored strOutputData is printed at once on printerName
                // with fixed arguments, and the service's return text is passed back.
                return Printer_ESC_POS.PrintTicketEscpos(printerName, strOutputData, DateTime.Now, DateTime.Now, true, "SPR-350", 42, 42, false, 0, null, "", false, false, false, false, false, false, 4);
            }
        }

        /// <summary>
        /// 将GB2312编码的字符串转为UTF8
        /// </summary>
        /// <param name="gb2312String"></param>
        public string GB2312ToUtf8(string gb2312String)
        {
            // The source text is encoded as GB2312 and decoded back through UTF-8, so characters
            // GB2312 cannot hold do not survive.
            Encoding gb2312 = Encoding.GetEncoding("gb2312");
            Encoding utf8 = Encoding.UTF8;
            return EncodingConvert(gb2312String, gb2312, utf8);
        }

        /// <summary>
        /// 将UTF8编码的字符串转为GB2312
        /// </summary>
        /// <param name="utf8String"></param>
        public string Utf8ToGB2312(string utf8String)
        {
            Encoding utf8 = Encoding.UTF8;
            Encoding gb2312 = Encoding.GetEncoding("gb2312");
            return EncodingConvert(utf8String, utf8, gb2312);
        }

        /// <summary>
        /// 编码转换
        /// </summary>
        /// <param name="fromEncoding">源编码</param>
        /// <param name="toEncoding">目标编码</param>
        public string EncodingConvert(string fromString, Encoding fromEncoding, Encoding toEncoding)
        {
            // .NET strings are UTF-16, so this round trip returns the same text except for
            // characters that fromEncoding or toEncoding cannot encode, which come back as that
            // encoding's fallback character.
            byte[] fromBytes = fromEncoding.GetBytes(fromString);
            byte[] toBytes = Encoding.Convert(fromEncoding, toEncoding, fromBytes);

            return toEncoding.GetString(toBytes);
        }

        /// <summary>
        /// The kitchen and bar tests print to the names held in G as they are, going straight to
        /// 打印测试 with the queue off.
        /// </summary>
        public string 厨单测试() => 打印测试(G.CFG_PrinterCook);
        public string 厨单II测试() => 打印测试(G.CFG_PrinterCookII);
        public string 吧单测试() => 打印测试(G.CFG_PrinterBar);

        public string A系列测试(string printerName) => 打印测试(printerName);

        public string B系列测试(string printerName) => 打印测试(printerName);

        #region 产品管理

        /// <summary>
        /// The next product code is the highest ProductID plus one, read fresh on each access.
        /// </summary>
        public long NextProductCode => fsql.Select<ResProducts>().Max(a => a.ProductID) + 1;

        /// <summary>
        /// A null parent counts all products; any other value, including an empty string, filters
        /// on Parent.
        /// </summary>
        public long GetProductsCount(string parent = null) => fsql.Select<ResProducts>()
            .WhereIf(parent != null, a => a.Parent == parent)
            .Count();

        public string GetProductsRemark(string code) => fsql.Select<ResProducts>()
                   .Where(a => a.UserCode == code)
                   .First(a => a.Remark);

        /// <summary>
        /// WithSql makes FreeSql select from the given SQL as its source instead of the table, so
        /// the statement must return ResProducts columns.
        /// </summary>
        public List<ResProducts> GetProductsSql(string sql)
        {
            return fsql.Select<ResProducts>()
                .WithSql(sql)
                .ToList();
        }

        public List<ResProducts> GetProducts(bool enablePhoto, int? EditCategoryID, string search, bool searchWithPrix)
        {
            // A null or -1 category means all categories, and searchWithPrix switches the search
            // from substring to prefix matching on the code and both names. Rows are sorted by
            // print group, category, code length and code, so code "9" lists before "10".
            var items = fsql.Select<ResProducts>()
                .Include(a => a.resCategories)
                .WhereIf(EditCategoryID != null && EditCategoryID != -1, a => a.CategoryID == EditCategoryID)
                .WhereIf(!string.IsNullOrWhiteSpace(search) && !searchWithPrix, a => a.UserCode.Contains(search) || a.ProductName.Contains(search) || a.ProductName2.Contains(search))
                .WhereIf(!string.IsNullOrWhiteSpace(search) & searchWithPrix, a => a.UserCode.StartsWith(search) || a.ProductName.StartsWith(search) || a.ProductName2.StartsWith(search))
                .OrderBy(a => a.resCategories.PrintGroup)
                .OrderBy(a => a.resCategories.CategoryID)
                .OrderBy(a => a.UserCode.Length)
                .OrderBy(a => a.UserCode)
                .ToList();

            if (!enablePhoto)
            {
                // Pictures are cleared only in the returned objects; nothing is written back to
                // the table.
                items.ForEach(a => a.Picture = "");
            }
            return items;
        }

        public long ProductCount() => fsql.Select<ResProducts>().Count();

        /// <summary>
        /// Returns the number of rows deleted, which is 0 when the ID does not exist.
        /// </summary>
        public long DeleteProduct(int ProductID) => fsql.Delete<ResProducts>()
             .Where(a => a.ProductID == ProductID)
             .ExecuteAffrows();

        /// <summary>
        /// The Lite and full overloads write the same way through different entity types. Each
        /// returns the affected row count, and SetSource updates the row matching the item's
        /// primary key.
        /// </summary>
        public long AddProduct(ResProductsLite item) => fsql.Insert<ResProductsLite>()
                        .AppendData(item)
                        .ExecuteAffrows();
        public long EditProduct(ResProductsLite item) => fsql.Update<ResProductsLite>()
                        .SetSource(item)
                        .ExecuteAffrows();

        public long AddProduct(ResProducts item) => fsql.Insert<ResProducts>()
                         .AppendData(item)
                         .ExecuteAffrows();
        public long EditProduct(ResProducts item) => fsql.Update<ResProducts>()
                        .SetSource(item)
                        .ExecuteAffrows();




        #endregion
    }
}
