/*
 * Turns finished restaurant orders into ticket text and PrintCommand lists. The kitchen helpers
 * take title, body and footer text that is already built and pass it to Printer_ESC_POS.PrnTicket,
 * or they return a plain summary when detail printing is off. They pick a printer from
 * PrintChannel or the global printer settings and repeat the ticket CFG_TicketAmt times. 复制打印到
 * adds copies of a ticket for other printers, chosen by PrintType. PrintoneHistory lays out a
 * fixed-width receipt for a stored order using 小票抬头, 抬头客户资料, 读取抬头信息, 票脚 and GB2312-aware padding.
 * ReplaceSimplo strips printer control bytes back out of command text.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using DORVOLIO.Services;
using static DORVOLIO.Restaurant.SQLservice;
using DORVOLIO;
using DORVOLIO.EnumsRes;
using DORVOLIO.Models.Restaurant;
using Newtonsoft.Json;
using System.Diagnostics;

namespace DORVOLIO.Restaurant
{
    public partial class Rservice
    {
        /// <summary>
        /// Without CFG_Print_Details only a plain text summary line is appended and returned as one
        /// command; with it one ticket goes to Printer plus CFG_TicketAmt - 1 further copies. Any
        /// exception leaves the commands built so far.
        /// </summary>
        List<PrintCommand> 厨单分开打印(string ticket_txt, string PrintTypeStr, string titleBig, string title, string printtxt, string printtxtCookSplit, PrintChannel? Option2, string Printer, string footCookSplit, bool cmdsOnly = false)
        {
            List<PrintCommand> prncmds = new List<PrintCommand>();
            Debug.WriteLine("厨单分开打印");
            try
            {
                if (!GetConfigBool(ConfigKey.CFG_Print_Details))
                {
                    // The summary is the running printtxtCookSplit plus ticket_txt, PrintTypeStr
                    // and a bracketed channel. A null Option2 is not equal to PrintChannel.None,
                    // so it adds " []". The parameter is not ref, so the caller's string is not
                    // changed.
                    printtxtCookSplit = printtxtCookSplit + ticket_txt + PrintTypeStr + (Option2 == PrintChannel.None ? "" : $" [{Option2}]") + Environment.NewLine + Environment.NewLine;
                    prncmds.Add(new PrintCommand(printtxtCookSplit));
                }
                else
                {
                    // The whole ticket text goes in as one argument, with the logo, header, body
                    // and total arguments left null. The label is PrintTypeStr plus the channel
                    // when one is set.
                    prncmds.Add(Printer_ESC_POS.PrnTicket(this, null, null, null, null, titleBig + title + printtxt + footCookSplit, Printer, "9100", false, false, GetConfigBool(ConfigKey.CFG_UseGBK), 1, PrintTypeStr + (Option2 == PrintChannel.None ? "" : $" [{Option2}]"), cmdsOnly));

                    // CFG_TicketAmt is read again on every iteration. A value of 3 runs the loop
                    // twice, giving three identical commands, and a value of 1 or less adds none.
                    // Here the copies keep the first ticket's label, with no " <Copia>" suffix.
                    if (GetConfigInt(ConfigKey.CFG_TicketAmt) > 1) for (int i = 0; i < GetConfigInt(ConfigKey.CFG_TicketAmt) - 1; i++)
                        {
                            prncmds.Add(Printer_ESC_POS.PrnTicket(this, null, null, null, null, titleBig + title + printtxt + footCookSplit, Printer, "9100", false, false, GetConfigBool(ConfigKey.CFG_UseGBK), 1, PrintTypeStr + (Option2 == PrintChannel.None ? "" : $" [{Option2}]"), cmdsOnly));
                        }
                }
            }
            catch (Exception e)
            { }
            return prncmds;
        }

        /// <summary>
        /// Without renamePrinter every ticket goes to Printer, labeled with PrintTypeStr alone.
        /// With it, a channel other than None sends the ticket to the printer stored under
        /// "Printer" plus the channel name, and the label gets the channel in brackets. Copies
        /// after the first get " &lt;Copia&gt;". Unlike its neighbours, this method catches no
        /// exceptions, so a PrnTicket failure reaches the caller.
        /// </summary>
        List<PrintCommand> 厨单分组打印(string PrintTypeStr, string Printer, string titleBig, string title, string printtxt, PrintChannel? Option2, string foot, bool cmdsOnly = false)
        {
            List<PrintCommand> prncmds = new List<PrintCommand>();
            Debug.WriteLine("厨单分组打印");
            if (GetConfigBool(ConfigKey.renamePrinter))
            {
                string targetPrinter;
                if (Option2 == PrintChannel.None)
                {
                    targetPrinter = Printer;
                }
                else
                {
                    // The config key is built by interpolation: channel X reads "PrinterX". A null
                    // Option2 also lands here and reads the bare key "Printer".
                    targetPrinter = GetConfig($"Printer{Option2}");
                }
                prncmds.Add(Printer_ESC_POS.PrnTicket(this, null, null, null, null, titleBig + title + printtxt + foot, targetPrinter, "9100", false, false, GetConfigBool(ConfigKey.CFG_UseGBK), 1, PrintTypeStr + (Option2 == PrintChannel.None ? "" : $" [{Option2}]"), cmdsOnly));

                if (GetConfigInt(ConfigKey.CFG_TicketAmt) > 1) for (int i = 0; i < GetConfigInt(ConfigKey.CFG_TicketAmt) - 1; i++)
                    {
                        prncmds.Add(Printer_ESC_POS.PrnTicket(this, null, null, null, null, titleBig + title + printtxt + foot, targetPrinter, "9100", false, false, GetConfigBool(ConfigKey.CFG_UseGBK), 1, PrintTypeStr + (Option2 == PrintChannel.None ? "" : $" [{Option2}]") + " <Copia>", cmdsOnly));
                    }
            }
            else
            {
                prncmds.Add(Printer_ESC_POS.PrnTicket(this, null, null, null, null, titleBig + title + printtxt + foot, Printer, "9100", false, false, GetConfigBool(ConfigKey.CFG_UseGBK), 1, PrintTypeStr, cmdsOnly));
                if (GetConfigInt(ConfigKey.CFG_TicketAmt) > 1)
                {
                    for (int i = 0; i < GetConfigInt(ConfigKey.CFG_TicketAmt) - 1; i++)
                    {
                        prncmds.Add(Printer_ESC_POS.PrnTicket(this, null, null, null, null, titleBig + title + printtxt + foot, Printer, "9100", false, false, GetConfigBool(ConfigKey.CFG_UseGBK), 1, PrintTypeStr + " <Copia>", cmdsOnly));
                    }
                }
            }
            return prncmds;
        }
        /// <summary>
        /// Follows 厨单分开打印 when CFG_Print_Details is off. When it is on, the printer choice is the
        /// channel-based one from 厨单分组打印, but it is made whether or not renamePrinter is set. Any
        /// exception is swallowed, and the commands added so far are returned.
        /// </summary>
        List<PrintCommand> 厨单分组打印II(string ticket_txt, string PrintTypeStr, string Printer, string titleBig, string title, string printtxt, string printtxtCookSplit, PrintChannel? Option2, string footCookSplit, bool cmdsOnly = false)
        {
            List<PrintCommand> prncmds = new List<PrintCommand>();
            Debug.WriteLine("厨单分组打印II");
            try
            {
                if (!GetConfigBool(ConfigKey.CFG_Print_Details))
                {
                    printtxtCookSplit = printtxtCookSplit + ticket_txt + PrintTypeStr + (Option2 == PrintChannel.None ? "" : $" [{Option2}]") + Environment.NewLine + Environment.NewLine;
                    prncmds.Add(new PrintCommand(printtxtCookSplit));
                }
                else
                {
                    // None keeps the given Printer. Any other value, null included, reads the
                    // "Printer"+channel config key.
                    var printer_ = Option2 == PrintChannel.None ? Printer : GetConfig($"Printer{Option2}");
                    prncmds.Add(Printer_ESC_POS.PrnTicket(this, null, null, null, null, titleBig + title + printtxt + footCookSplit, printer_, "9100", false, false, GetConfigBool(ConfigKey.CFG_UseGBK), 1, PrintTypeStr + (Option2 == PrintChannel.None ? "" : $" [{Option2}]"), cmdsOnly));

                    // Each extra copy is labeled " <Copia>", so only the first ticket carries the
                    // plain label.
                    if (GetConfigInt(ConfigKey.CFG_TicketAmt) > 1) for (int i = 0; i < GetConfigInt(ConfigKey.CFG_TicketAmt) - 1; i++)
                            prncmds.Add(Printer_ESC_POS.PrnTicket(this, null, null, null, null, titleBig + title + printtxt + footCookSplit, printer_, "9100", false, false, GetConfigBool(ConfigKey.CFG_UseGBK), 1, PrintTypeStr + (Option2 == PrintChannel.None ? "" : $" [{Option2}]") + " <Copia>", cmdsOnly));
                }
            }
            catch (Exception e)
            { }
            return prncmds;
        }

        /// <summary>
        /// Does its work only when CFG_Print_Details is off. Otherwise it returns null, and it also
        /// returns null when anything throws. With renamePrinter, the summary is appended to the
        /// caller's printtxtCookSplit through ref, the whole accumulated text is previewed with the
        /// "-厨单END-" marker, and ticket_all comes back unchanged. Without renamePrinter, it
        /// previews the ticket and returns the full ticket text.
        /// </summary>
        string 厨单分组打印预览(Func<string, string, string, bool> 打印预览, string ticket_all, string ticket_txt, string PrintTypeStr, string Printer, string titleBig, string title, string printtxt, ref string printtxtCookSplit, PrintChannel? Option2, string total, string foot)
        {
            try
            {
                if (!GetConfigBool(ConfigKey.CFG_Print_Details))
                {
                    if (GetConfigBool(ConfigKey.renamePrinter))
                    {
                        printtxtCookSplit = printtxtCookSplit + ticket_txt + PrintTypeStr + (Option2 == PrintChannel.None ? "" : $" [{Option2}]") + Environment.NewLine + Environment.NewLine;
                        // The preview callback's bool result is ignored on this path.
                        打印预览(printtxtCookSplit, null, "-厨单END-");
                        return ticket_all;
                    }
                    else
                    {
                        // When cookPrintSplit is on and this ticket targets the main kitchen
                        // printer, the preview shows the ticket text twice around a marker. This
                        // matches the extra copy that 复制打印到 sends to G.CFG_PrinterCookII.
                        if (GetConfigBool(ConfigKey.cookPrintSplit) && Printer == G.CFG_PrinterCook)
                        {
                            打印预览(ticket_txt + Environment.NewLine + PrintTypeStr + "-厨单复制打印到厨单打印机II-" + Environment.NewLine + ticket_txt, null, null);
                        }
                        else 打印预览(ticket_txt + Environment.NewLine + PrintTypeStr, null, null);
                        // total is used only here. The channel is always appended, so a None
                        // channel shows as " [None]".
                        return $"{titleBig}{title}{ticket_all}{printtxt}{total}{foot}{PrintTypeStr} [{Option2}]";
                    }
                }
            }
            catch { }
            return null;
        }

        /// <summary>
        /// A Cook ticket can get up to two copies: one to G.CFG_PrinterCookII under cookPrintSplit,
        /// and one to the cashier printer G.CFG_Printer under cookPrintCashier. A Cook2 or Bar
        /// ticket can get one copy to the cashier, under cookPrintCashierII or barPrintCashier.
        /// Every other PrintType gets an empty list.
        /// </summary>
        List<PrintCommand> 复制打印到(PrintType prntype, string titleBig, string title, string printtxt, string foot, bool cmdsOnly = false)
        {
            List<PrintCommand> prncmds = new List<PrintCommand>();
            Debug.WriteLine("复制打印到");
            if (GetConfigBool(ConfigKey.cookPrintSplit) && prntype == PrintType.Cook)
            {
                // When CFG_Various_cooking_areas is on, a copy is skipped if the source and target
                // printer names are equal, so one device does not print the same ticket twice.
                // When it is off, the copy is always added.
                if (!GetConfigBool(ConfigKey.CFG_Various_cooking_areas) || !(G.CFG_PrinterCook == G.CFG_PrinterCookII))
                    prncmds.Add(Printer_ESC_POS.PrnTicket(this, null, null, null, null, titleBig + title + printtxt + foot, G.CFG_PrinterCookII, "9100", false, false, GetConfigBool(ConfigKey.CFG_UseGBK), 3, "厨单复制到厨单II", cmdsOnly));
            }
            if (GetConfigBool(ConfigKey.cookPrintCashier) && prntype == PrintType.Cook)
            {
                // The cashier copy uses the same equality test, this time comparing the kitchen
                // printer with G.CFG_Printer.
                if (!GetConfigBool(ConfigKey.CFG_Various_cooking_areas) || !(G.CFG_PrinterCook == G.CFG_Printer))
                    prncmds.Add(Printer_ESC_POS.PrnTicket(this, null, null, null, null, titleBig + title + printtxt + foot, G.CFG_Printer, "9100", false, false, GetConfigBool(ConfigKey.CFG_UseGBK), 2, "厨单复制到收银台", cmdsOnly));
            }
            if (GetConfigBool(ConfigKey.cookPrintCashierII) && prntype == PrintType.Cook2)
            {
                if (!GetConfigBool(ConfigKey.CFG_Various_cooking_areas) || !(G.CFG_PrinterCookII == G.CFG_Printer))
                    prncmds.Add(Printer_ESC_POS.PrnTicket(this, null, null, null, null, titleBig + title + printtxt + foot, G.CFG_Printer, "9100", false, false, GetConfigBool(ConfigKey.CFG_UseGBK), 2, "厨单II复制到收银台", cmdsOnly));
            }
            if (GetConfigBool(ConfigKey.barPrintCashier) && prntype == PrintType.Bar)
            {
                if (!GetConfigBool(ConfigKey.CFG_Various_cooking_areas) || !(G.CFG_PrinterBar == G.CFG_Printer))
                    prncmds.Add(Printer_ESC_POS.PrnTicket(this, null, null, null, null, titleBig + title + printtxt + foot, G.CFG_Printer, "9100", false, false, GetConfigBool(ConfigKey.CFG_UseGBK), 2, "酒吧单复制到收银台", cmdsOnly));
            }
            return prncmds;
        }

        /// <summary>
        /// Splits the name on '*' and returns part firstPart. For example, "A*B" with 1 gives "B".
        /// A name without '*' comes back as it is. An index past the last part throws
        /// IndexOutOfRangeException, and a null name throws NullReferenceException.
        /// </summary>
        public string GetNamePart(string TProductName, int firstPart)
        {
            string[] nameParts = TProductName.Split('*');
            if(nameParts.Length > 1)
            {
                TProductName = nameParts[firstPart];
            }
            return TProductName;
        }

        /// <summary>
        /// 右侧补齐
        /// </summary>
        /// <param name="str">目标字符串</param>
        /// <param name="totalByteCount">目标字符串长度</param>
        /// <returns></returns>
        public static string PadRightCN(string str, int totalByteCount, char inputSP = ' ')
        {
            // Counts the characters that take two bytes in GB2312. It then pads to totalByteCount
            // minus that count, so each wide character uses up one extra column. For example,
            // "中文ab" with 8 gives a count of 2, padding to 6 chars, which is 4+1+1+2 = 8 columns.
            // A negative target width throws ArgumentOutOfRangeException.
            Encoding en = Encoding.GetEncoding("gb2312");
            int dcount = 0;
            foreach (char ch in str.ToCharArray())
            {
                if (en.GetByteCount(ch.ToString()) == 2)
                    dcount = dcount + 1;
            }
            // An odd count is rounded up to even. "中a" with 8 pads to 6 chars, which comes to only
            // 7 columns.
            if (dcount % 2 != 0) dcount++;
            return str.PadRight(totalByteCount - dcount, inputSP);
        }
        /// <summary>
        /// 获得字符串中，根据字节获得是中文还是空格，因为PadRightCN(String.Empty.PadRight(r) 明细打印会导致横向排版不合理所以用该方法
        /// </summary>
        /// <param name="str">目标字符串</param>
        /// <param name="length">目标字符串字节长度数</param>
        /// <returns></returns>
        private string GetSubStringList(string str, int length, char inputSP = ' ')
        {
            // Forces str to length GB2312 bytes so the name column stays aligned.
            Encoding en = Encoding.GetEncoding("gb2312");
            /*输出该字符数组 (英文 1)（中文2）*/

            int Len = en.GetByteCount(str);
            if (Len > length)
            {
                // Decodes only the first length bytes. A two-byte character cut in half comes out
                // as '?', which is then turned into a space. For example, "中文字" with 5 gives "中文
                // ". Any '?' that was already in the name becomes a space too.
                char[] resultChar = en.GetChars(en.GetBytes(str), 0, length);
                str = (new string(resultChar)).Replace("?", " ");
            }
            else
            {
                // The padding starts from one space, and PadRight never shortens it. "ab" with 5
                // gives "ab   ", but a string of exactly length bytes still gains one space.
                string space = " ";
                try
                {
                    space = space.PadRight(length - Len, inputSP);
                }
                catch
                {
                    try
                    {
                        space = space.PadRight(length - Len, inputSP);
                    }
                    catch
                    {

                    }
                }


                str = str + space;
            }
            return str;
        }

        /// <summary>
        /// The history row is loaded from options.OrderID, not from orderID, and OrderDate must
        /// have a value or the date line throws.
        /// </summary>
        public PrintCommand PrintoneHistory(int orderID, PrintType prntype, PrintOptions options, bool forceEInvoice, Func<string, string, string, bool> 打印预览, bool cmdsOnly = false)
        {
            /*订单号*/
            Orders_hitory orderList_hitory = GetTicketHitory(options.OrderID);

            // FacturaID is empty when there is none. Its length decides the invoice printer
            // choice, the ticket label and the tax footer.
            string _facturaID = orderList_hitory.FacturaID?.ToString() ?? "";

            string _invoiceID = "", _qrHead = "", _url = "", _qrText = "";
            if (GetConfigBool(ConfigKey.CFG_CheckInvoice))
            {
                // Checks whether the order id exists as a positive FacturaID on a history row that
                // has non-empty txtInvoice. A non-empty result makes the ticket number use the
                // CFG_RP_Invoice label.
                _invoiceID = string.Format("SELECT FacturaID  FROM Orders_hitory where FacturaID={0} and FacturaID>0 and DATALENGTH(txtInvoice)>0", options.OrderID);
                _invoiceID = SQL_quiry1(_invoiceID);
            }
            if (!string.IsNullOrEmpty(GetConfig(ConfigKey.CFG_InvoiceQrProvider)))
            {
                // A non-empty _url filled here switches the receipt to a QR footer and blanks the
                // date and number lines.
                处理票号(ref _qrHead, options.OrderID, ref _url, ref _qrText, null);
            }

            string printtxt = "";
            string _printerName = "";
            string _printer = G.CFG_Printer;
            // 48 columns is the default. 选择打印机 may change the width, the printer and the printer
            // name. Its second argument is true only when the order has a factura number and an
            // invoice printer is set.
            int width = 48;
            选择打印机(prntype, _facturaID.Length > 0 && G.CFG_PrinterInvoice.Length > 0, ref _printerName, ref _printer, ref width);
            string doubleLine = "=".PadRight(width, '=') + Environment.NewLine;
            string line = "-".PadRight(width, '-') + Environment.NewLine;
            string head = "";
            string head2 = null, dateLine = null, ticketNo = null, guid = null, companyName = null;
            if (options.PrnTicketFootNvLogo)
            {
                head = Printer_ESC_POS.PrnNVlogo(head) + Environment.NewLine;
            }
            // guid and companyName are null here, so 小票抬头 uses either the shop config or
            // options.Head2.
            小票抬头(options, ref head, ref head2, guid, companyName);
            // true makes the ShipCustomerID lookup read Orders_hitory instead of Orders.
            抬头客户资料(options, line, ref head2, true);
            try
            {
                string txtInvoice = orderList_hitory.txtInvoice;
                if (!string.IsNullOrWhiteSpace(txtInvoice) && txtInvoice.Contains(":"))
                {
                    string[] invoiceParts = txtInvoice.Split(':');
                    // txtInvoice is colon-separated. Part 0 is the name and part 1 the CIF. Parts
                    // 2, 5 and 3 share one line, and part 4 is the phone. With fewer than six
                    // parts, the indexer throws, the catch swallows it, and InvoiceInfo stays
                    // unchanged.
                    options.InvoiceInfo = "Cliente: \r\n  " + invoiceParts[0] + "\r\n  CIF: " + invoiceParts[1] + "\r\n  " + invoiceParts[2] + "   " + invoiceParts[5] + invoiceParts[3] + "\r\n  Tlf: " + invoiceParts[4] + "\r\n";
                }
            }
            catch { }

            if (head2 == null) head2 = "";
            head2 = head2.PadRight(width, ' ') + Environment.NewLine + Environment.NewLine;
            dateLine = GetConfig(ConfigKey.CFG_RP_Date) + orderList_hitory.OrderDate.Value.ToString("dd/MM/yyyy");
            dateLine = dateLine.PadRight(width, ' ') + Environment.NewLine;
            // The ticket number is chosen in priority order: an explicit options.Head, then the QR
            // case (which blanks date and number), then the invoice label, then the factura label,
            // then the plain order number. The invoice case also triggers on an InvoiceInfo that
            // is non-null but blank.
            if (options.Head != null)
            {
                ticketNo = options.Head;
            }
            else if (_url != null && _url.Length > 0)
            {
                dateLine = "";
                ticketNo = "";
            }
            else if (!string.IsNullOrEmpty(_invoiceID) || (options.InvoiceInfo != null && string.IsNullOrWhiteSpace(options.InvoiceInfo)))
            {
                ticketNo = GetConfig(ConfigKey.CFG_RP_Invoice) + _facturaID;
            }
            else if (_facturaID.Length > 0)
            {
                ticketNo = GetConfig(ConfigKey.CFG_RP_Factura) + _facturaID;
            }
            else
            {
                ticketNo = GetConfig(ConfigKey.CFG_RP_OrderNo) + options.OrderID.ToString();
            }
            // An empty ticketNo still becomes a full-width blank line here.
            ticketNo = ticketNo?.PadRight(width, ' ') + Environment.NewLine;

            string logo = head;
            // This drops head2 as a whole, including the customer lines that 抬头客户资料 added to it.
            if (!GetConfigBool(ConfigKey.CFG_PrintShopHead))
            {
                logo = "";
                head2 = "";
            }
            string header = doubleLine;
            header += head2;
            header += dateLine;
            header += ticketNo;
            if (!string.IsNullOrWhiteSpace(options.InvoiceInfo))
            {
                header = header + line + options.InvoiceInfo + line + Environment.NewLine;
            }

            string body = "";
            char pad = ' ';
            // For width 48 the name column is 32 wide. That leaves 4 for quantity and 6 each for
            // unit price and total in the rows.
            int nameWidth = width - 4 - 6 - 6;
            body += GetConfig(ConfigKey.CFG_RP_Qty).PadRight(4, pad);
            body += GetConfig(ConfigKey.CFG_RP_Product).PadRight(nameWidth, pad);
            body += GetConfig(ConfigKey.CFG_RP_Price).PadRight(5, pad);
            body += GetConfig(ConfigKey.CFG_RP_Amount).PadLeft(6, pad);
            body += Environment.NewLine;
            body += line;
            List<Orders_hitory_Details> orderDetList_hitory = GetTicketDetailsHitory(options.OrderID);
            foreach (Orders_hitory_Details orders_Details in orderDetList_hitory)
            {
                // Quantity is shown with no decimals. PadRight does not truncate, so a value over
                // four characters pushes the later columns right.
                body += orders_Details.Quantity.ToString("F0").PadRight(4, pad);
                if (orders_Details.ProductName.Contains("*"))
                {
                    if (GetConfigBool(ConfigKey.CFG_PrintNameFirstPart))
                    {
                        // This overwrites ProductName on the loaded detail object. 单据税率 later
                        // receives these same objects with the shortened, padded names.
                        orders_Details.ProductName = GetNamePart(orders_Details.ProductName, 0);
                    }
                    else if (GetConfigBool(ConfigKey.CFG_PrintNameSecondPart))
                    {
                        orders_Details.ProductName = GetNamePart(orders_Details.ProductName, 1);
                    }
                }
                orders_Details.ProductName = GetSubStringList(orders_Details.ProductName, nameWidth, ' ');
                body += orders_Details.ProductName;
                // N2 formats with the current culture. A value longer than six characters is not
                // cut and widens the row.
                body += orders_Details.UnitPrice.ToString("N2").PadLeft(6, pad);
                body += orders_Details.Total.ToString("N2").PadLeft(6, pad);
                body += Environment.NewLine;
            }
            body += line;

            // When a printer name is set, the footer starts with that name and options.Remark. The
            // QR branch and the tax branch below each replace it entirely.
            string foot = string.IsNullOrWhiteSpace(_printerName) ? "" : "Impresion：" + _printerName + Environment.NewLine + options.Remark;
            try
            {
                if (_url != null && _url.Length > 0)
                {
                    _qrHead = _qrHead + _qrText + "\r\n";
                    _qrHead = _qrHead + Printer_ESC_POS.QrCode(_url, 7, 0, 2, 0) + "\r\n\r\n";
                    foot = _qrHead;
                }
                else if (GetConfigBool(ConfigKey.CFG_PrintTax) | _facturaID.Length > 0)
                {
                    foot = 单据税率(orderDetList_hitory);
                }
            }
            catch { }
            foot = 票脚(options, foot);

            string totalPrefix = "";
            // A null SubTotal prints as 0.00.
            decimal subTotal = orderList_hitory.SubTotal.GetValueOrDefault();
            string total = string.Format("{0}{1}{2:N2}{3}", totalPrefix, GetConfig(ConfigKey.CFG_RP_Total), subTotal, Environment.NewLine);
            if (GetConfigBool(ConfigKey.CFG_PrintShortOrderNo))
            {
                string shortNo = options != null ? options.OrderID.ToString() : null;
                try
                {
                    // Shows the last three digits of the order id, so 12345 gives "345". Ids of
                    // three digits or fewer are shown whole.
                    total = total + Environment.NewLine + GetConfig(ConfigKey.CFG_RP_ShortOrderNo) + " : " + (shortNo.Length > 3 ? shortNo.Substring(shortNo.Length - 3, 3) : shortNo) + Environment.NewLine;
                }
                catch
                {
                    total = total + Environment.NewLine + GetConfig(ConfigKey.CFG_RP_ShortOrderNo) + " : " + shortNo + Environment.NewLine;
                }
            }

            printtxt = logo + header + body + total + Environment.NewLine + foot;
            // When the preview callback returns true, the joined text is returned as a plain
            // PrintCommand. Otherwise the separate parts are sent to PrnTicket for _printer.
            if (打印预览(printtxt, _printerName, null))
            {
                return new PrintCommand(printtxt);
            }
            else return Printer_ESC_POS.PrnTicket(this, logo, header, body, total, foot, _printer, "9100", true, true, false, 0, null, cmdsOnly);
        }


        /// <summary>
        /// Adds customer lines only when the customer has a company name. The return value is the
        /// same string written through ref head2. options.Remark must not be null on this path, and
        /// ShipType is filled in on options when it is empty.
        /// </summary>
        string 抬头客户资料(PrintOptions options, string separator, ref string head2, bool Orders_hitory = false)
        {
            if (options.CustomerInfo?.CompanyName?.Length > 0)
            {
                // The SQL maps a null ShipCustomerID to '0', so "0" is the only value meaning
                // there is no shipping customer.
                string shipCustomerID = SQLservice.SQL_quiry1(string.Format("SELECT case when ShipCustomerID is null then '0' else ShipCustomerID end  FROM {0} where OrderID={1}", Orders_hitory ? "Orders_hitory" : "Orders", options.OrderID));
                // GetConfigInt is given a fallback of 0 for the phone key length.
                var regexPhone = GetConfigBool(ConfigKey.CFG_takeaway_phoneKey) && options.CustomerInfo?.Phone?.Length == GetConfigInt(ConfigKey.CFG_takeaway_phoneKeyLength , 0);
                var isTakeaway = options.Remark.Contains("Forma: 外 卖") || options.Remark.Contains("Forma: TakeAway") || options.Remark.Contains("Forma: Para llevar");

                //这里有顺序，地址，城市/邮编，电话
                if (shipCustomerID != "0" && (regexPhone || isTakeaway))
                {
                    head2 += Environment.NewLine + separator + GetConfig(ConfigKey.CFG_RP_Customer) + options.CustomerInfo.CompanyName + Environment.NewLine;
                    if (string.IsNullOrWhiteSpace(options.ShipType))
                    {
                        options.ShipType = "takeaway";
                    }
                }
                else
                {
                    head2 += Environment.NewLine + GetConfig(ConfigKey.CFG_RP_Mesa1) + options.CustomerInfo.CompanyName + Environment.NewLine;
                    if (string.IsNullOrWhiteSpace(options.ShipType))
                    {
                        options.ShipType = "inside";
                    }
                }
                if (!string.IsNullOrWhiteSpace(options.CustomerInfo.CompanyTaxNumber))
                {
                    head2 = 读取抬头信息("NIF: "+options.CustomerInfo.CompanyTaxNumber, head2);
                }
                // The address is appended bare. City and postal code each follow a comma, and only
                // the postal code ends the line. For example, "Calle 1", "Madrid", "28001" gives
                // "Calle 1,Madrid,28001".
                head2 = 读取抬头信息(options.CustomerInfo.Address, head2, false, "");
                head2 = 读取抬头信息(options.CustomerInfo.City, head2, false, ",");
                head2 = 读取抬头信息(options.CustomerInfo.PostalCode, head2, true, ",");
                // The phone is skipped when it is the same as the company name, so it does not
                // print twice.
                if (options.CustomerInfo.CompanyName != options.CustomerInfo.Phone)
                {
                    head2 = 读取抬头信息(options.CustomerInfo.Phone, head2, false, GetConfig(ConfigKey.CFG_RP_Tel));
                }
                // The tax number is printed again under the CFG_Barcode_TextPrint label, unless
                // phone barcodes are disabled or the two barcode texts are equal.
                if (!GetConfigBool(ConfigKey.CFG_NoPrintBarcodePhone) && !string.IsNullOrEmpty(options.CustomerInfo.CompanyTaxNumber) && GetConfig(ConfigKey.CFG_Barcode_TextPrint) != GetConfig(ConfigKey.CFG_Barcode_TextKET))
                {
                    head2 = 读取抬头信息(options.CustomerInfo.CompanyTaxNumber, head2, false, GetConfig(ConfigKey.CFG_Barcode_TextPrint));
                }
            }
            return head2;
        }
        //重新转化
        public string ReplaceSimplo(string commands)
        {
            string _caraceter = Chr(27);
            string _FormFeed = _caraceter + "@"; //清好缓冲区
            string _borrarCaracteresPorDerecha = Chr(29);
            System.Text.ASCIIEncoding asciiEncoding = new System.Text.ASCIIEncoding();
            commands = commands.Replace(_FormFeed, "")
            .Replace(asciiEncoding.GetString(new byte[] { 0x1C, 0x70, 0x01, 0x00 }), "")
            .Replace(_borrarCaracteresPorDerecha + Chr(33) + Chr(3), "")
            .Replace(DORVOLIO.Services.Printer_ESC_POS.SetFontSize("", 0), "")
            .Replace(_borrarCaracteresPorDerecha + "H2" + _borrarCaracteresPorDerecha + "k" + Chr(73) + Chr(123) + Chr(66), "")
            .Replace(Chr(0), "")
             .Replace(Chr(27), "")
             .Replace(Chr(16), "")
             .Replace(Chr(29), "")
             .Replace(Chr(1), "")
             .Replace("!", "");
            return commands;
        }

        string 票脚(PrintOptions options, string foot)
        {
            // A null Remark adds nothing, since string concatenation treats null as empty. Each
            // configured line below is added on its own line only when it is not blank.
            foot += options.Remark;
            if (!string.IsNullOrWhiteSpace(GetConfig(ConfigKey.CFG_Payment_service)))
                foot += Environment.NewLine + GetConfig(ConfigKey.CFG_Payment_service);
            if (!string.IsNullOrWhiteSpace(GetConfig(ConfigKey.CFG_Ticket_thanks)))
                foot += Environment.NewLine + GetConfig(ConfigKey.CFG_Ticket_thanks);
            if (!string.IsNullOrWhiteSpace(GetConfig(ConfigKey.CFG_Ticket_footer)))
                foot += Environment.NewLine + GetConfig(ConfigKey.CFG_Ticket_footer);

            return foot;
        }

        /// <summary>
        /// With a shop name configured, the name and CompanyName2 go into head, and the owner, NIF,
        /// address, postal code, city, phone and WeChat are appended to head2. Owner and address
        /// add no line break, so they run into the next piece. Without a shop name, head2 is
        /// replaced rather than appended to: first by options.Head2, then by a WeChat line built
        /// from Guid or CompanyName.
        /// </summary>
        void 小票抬头(PrintOptions options, ref string head, ref string head2, string Guid, string CompanyName)
        {
            if (!string.IsNullOrWhiteSpace(GetConfig(ConfigKey.CFG_Shop_name)))
            {
                head = head + GetConfig(ConfigKey.CFG_Shop_name) + Environment.NewLine;
                head = 读取抬头信息(options.CompanyName2, head, true, "");
                head2 = 读取抬头信息(GetConfig(ConfigKey.CFG_Shop_Owner), head2);
                head2 = 读取抬头信息(GetConfig(ConfigKey.CFG_Shop_NIF), head2, true);
                head2 = 读取抬头信息(GetConfig(ConfigKey.CFG_Shop_Addr), head2);
                head2 = 读取抬头信息(GetConfig(ConfigKey.CFG_Shop_PostalCode), head2, false, ",");
                head2 = 读取抬头信息(GetConfig(ConfigKey.CFG_Shop_City), head2, false, ",");
                head2 = 读取抬头信息(GetConfig(ConfigKey.CFG_Shop_TEL), head2, false, Environment.NewLine + "Tel: ");
                head2 = 读取抬头信息(GetConfig(ConfigKey.CFG_wechat), head2, false, "  Wechat: ");
            }
            else if (options.Head2 != null) head2 = options.Head2;
            else if (Guid != null && CompanyName == null) head2 = "WeChat: " + Guid;
            else if (CompanyName != null) head2 = "WeChat: " + CompanyName;
        }

        /// <summary>
        /// A blank item leaves head untouched, including attText. For example, ("Madrid", "x",
        /// false, ",") gives "x,Madrid".
        /// </summary>
        string 读取抬头信息(string item, string head, bool CRLF = false, string attText = "")
        {
            if (!string.IsNullOrWhiteSpace(item))
            {
                head += attText + item + (CRLF ? Environment.NewLine : "");
            }
            return head;
        }
    }
}
