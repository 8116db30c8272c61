/*
 * Builds the receipt for one order and returns the print commands for it. It fills in missing
 * customer data, reads the invoice or TicketBAI number (and can export a new e-invoice first),
 * picks the printer and line width, then assembles header, item body, totals and footer as
 * fixed-width text. The text goes either to the preview callback or to Printer_ESC_POS.PrnTicket.
 * For local orders that are not reprints it also writes back to the database: HisTotal, per-dish
 * quantities, kitchen marks and, for kitchen sends, the order status.
 */
using DORVOLIO.Models;
using DORVOLIO.Models.Restaurant;
using DORVOLIO.Services;
using DORVOLIO.TicketBAI;
using FreeSql;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Linq.Expressions;
using System.Runtime.Caching;
using System.Threading.Tasks;

namespace DORVOLIO.Restaurant
{
    public partial class Rservice
    {
        /// <summary>
        /// 打印预览 receives (message, ClientTPV, error text); if it returns true for a message, no
        /// ESC/POS job is built. printer overrides the selected printer. AppOrder switches
        /// customer, ticket, detail and discount reads to the app-order tables and turns off all
        /// database write-backs.
        /// </summary>
        public async Task<List<PrintCommand>> BuildTicket(int orderID, EnumsRes.PrintType prntype, PrintOptions options, bool forceEInvoice = false, Func<string, string, string, bool> 打印预览 = null, string printer = null, bool cmdsOnly = false, bool AppOrder = false)
        {
            var cmds = new List<PrintCommand>();
            // Customer data is loaded only when the caller gave none, so the App pay mode and ship
            // suffix below are added only in that case.
            if (options.CustomerInfo == null)
            {
                var customer = GetCustomerInfo(orderID, AppOrder);
                options.CustomerInfo = customer;
                if (AppOrder)
                {
                    var info = fsql.Select<ResAppOrders>().Where(a => a.OrderID == orderID).First(a => new { a.ClientInfo, a.PayMode });
                    // PayMode is appended to whatever payment text GetCustomerInfo returned, not
                    // put in its place.
                    options.CustomerInfo.PaymentType += info.PayMode;
                    options.CustomerInfo.ShipType += $" (App:{orderID}-{info.ClientInfo})";
                }
            }
            // Only local orders that are not reprints run PrintAuto here; app orders and reprints
            // skip it.
            if (!AppOrder && prntype != EnumsRes.PrintType.Reprint)
            {
                PrintAuto(orderID, false, false, options.MiniFace);
                SQL_quiry1($"SELECT CASE WHEN InvoiceLabel IS NOT NULL THEN ' [' + InvoiceLabel +']'  else '' end + case when FacturaID is not null then cast(FacturaID as varchar(max))  else '' end as FacturaID  FROM Orders where OrderID={options.OrderID}");
            }
            var 单号 = GetTicket(options.OrderID, AppOrder);
            // FacturaID ends up as "" when there is no ticket row or no invoice number, and its
            // length later decides the printer and the document label.
            var FacturaID = (单号 == null) ? "" : 单号.FacturaID?.ToString() ?? "";
            var InvoiceLabel = "";
            var Qr = "";
            var qrUrl = "";
            var TbaiFacturaID = "";
            if (AppOrder == false && GetConfigBool(EnumsRes.ConfigKey.InvoiceA5))
            {
                // The variable holds the SQL text first and then its result, which is non-empty
                // only when the order has a positive FacturaID and a non-empty InvoiceLabel.
                InvoiceLabel = $"SELECT FacturaID  FROM Orders where OrderID={options.OrderID} and FacturaID>0 and DATALENGTH(InvoiceLabel)>0";
                InvoiceLabel = SQL_quiry1(InvoiceLabel);
            }
            if (AppOrder == false && !string.IsNullOrEmpty(GetConfig(EnumsRes.ConfigKey.TicketBAI)))
            {
                // 处理票号 fills Qr, qrUrl and TbaiFacturaID by reference; a non-empty qrUrl later
                // replaces both the ticket number line and the footer.
                处理票号(ref Qr, options.OrderID, ref qrUrl, ref TbaiFacturaID);
                // The e-invoice is exported only when forced and no TicketBAI number exists yet.
                // 处理票号 is then called again so Qr, qrUrl and TbaiFacturaID pick up the new
                // invoice.
                if (forceEInvoice && string.IsNullOrEmpty(TbaiFacturaID))
                {
                    // The series config is divided by 100 with integer division, so a stored value
                    // of 250 passes 2.
                    var r = await 导出TicketBAI(options.OrderID, GetConfig(EnumsRes.ConfigKey.NIF), GetConfigInt(EnumsRes.ConfigKey.TicketBAI_Serie) / 100);
                    if (r.ErrorCode == 0)
                    {
                        var url = r.factura.qr;
                        处理票号(ref Qr, options.OrderID, ref qrUrl, ref TbaiFacturaID);
                    }
                    else
                    {
                        // On export failure only the error text is sent to the preview, with a
                        // null message, and the ticket is still built without the e-invoice.
                        打印预览?.Invoke(null, null, $"TicketBAI 电子发票错误:{Environment.NewLine}{r.Error}");
                    }
                }
            }

            var ClientTPV = "";
            var pnrt = G.CFG_Printer;
            int 小票长度 = 48;
            // The width starts at 48 and may be changed by 选择打印机, which also sets ClientTPV and
            // pnrt; the second argument is true only when an invoice number exists and an invoice
            // printer is configured.
            选择打印机(prntype, FacturaID.Length > 0 && G.CFG_PrinterInvoice.Length > 0, ref ClientTPV, ref pnrt, ref 小票长度);
            if (printer != null)
            {
                pnrt = printer;
            }
            // Both separators are as wide as the ticket, for example 48 '=' or '-' characters plus
            // a newline.
            var 票头 = $"{"=".PadRight(小票长度, '=')}{Environment.NewLine}";
            var 内容分割线 = $"{"-".PadRight(小票长度, '-')}{Environment.NewLine}";
            var head = "";
            string head2 = null;
            string guid = null;
            string companyName = null;
            string ticketNo = null;
            // The second argument is true only for local orders that are not reprints, the same
            // case that updates HisTotal just below.
            var total = OrderTotal(options.OrderID, !AppOrder && prntype != EnumsRes.PrintType.Reprint, AppOrder);
            if (options.PrnTicketFootNvLogo)
            {
                head = Printer_ESC_POS.PrnNVlogo(head) + Environment.NewLine;
            }

            if (AppOrder == false && prntype != EnumsRes.PrintType.Reprint)
            {
                // HisTotal is only ever raised, so it keeps the highest SubTotal seen at print
                // time.
                var sql = $"Update  Orders set  HisTotal=SubTotal where (HisTotal<SubTotal or HisTotal is null) and OrderID={options.OrderID}";
                SQL_quiry1(sql);
            }
            小票抬头(options, ref head, ref head2, guid, companyName);
            // With a forced e-invoice and invoice text present, the customer block is skipped
            // because InvoiceInfo is printed in HeadContent instead.
            if (forceEInvoice == false || string.IsNullOrWhiteSpace(options.InvoiceInfo))
            {
                抬头客户资料(options, 内容分割线, ref head2, false);
            }
            // Reprints show the stored OrderDate, so a reprint needs a ticket row with a date;
            // otherwise .Value throws.
            var 时间 = prntype == EnumsRes.PrintType.Reprint ? 单号.OrderDate.Value.ToString("dd/MM/yyyy") : DateTime.Now.ToString(GetConfig(EnumsRes.ConfigKey.Date));

            head2 = $"{(head2 ?? "").PadRight(小票长度, ' ')}{Environment.NewLine}{Environment.NewLine}";
            var dateLine = $"{GetConfig(EnumsRes.ConfigKey.DateTimePrint)}{时间}";
            dateLine = $"{dateLine.PadRight(小票长度, ' ')}{Environment.NewLine}";// 日期时间
            // The number line is chosen in this order: explicit Head, then TicketBAI (date and
            // number blanked because they print with the QR), then Bill label, then Invoice
            // number, then the plain document number.
            if (options.Head != null)
            {
                ticketNo = options.Head;
            }
            else if (qrUrl != null && qrUrl.Length > 0){
                dateLine = "";
                ticketNo = "" ;
            }
            else if (InvoiceLabel?.Length > 0 || (options.InvoiceInfo != null && string.IsNullOrWhiteSpace(options.InvoiceInfo)))
            {
                ticketNo = $"{GetConfig(EnumsRes.ConfigKey.Bill)}{FacturaID}";
            }
            else if (FacturaID.Length > 0)
            {
                ticketNo = $"{GetConfig(EnumsRes.ConfigKey.Invoice)}{FacturaID}";
            }
            else
            {
                ticketNo = $"{GetConfig(EnumsRes.ConfigKey.DocumentNo)}{options?.OrderID}";
            }

            ticketNo = $"{ticketNo?.PadRight(小票长度, ' ')}{Environment.NewLine}";
            var logo = head;
            // When the Fr setting is off, both the logo and the customer header block are dropped.
            if (GetConfigBool(EnumsRes.ConfigKey.Fr) == false)
            {
                logo = "";
                head2 = "";
            }
            var HeadContent = $"{票头}{head2}{dateLine}{ticketNo}";
            //--加入小票客户资料 
            if (string.IsNullOrWhiteSpace(options.InvoiceInfo) == false)
            {
                HeadContent += $"{内容分割线}{options.InvoiceInfo}{内容分割线}{Environment.NewLine}";
            }

            //--内容头 数量 品名 单价 金额
            var body = "";
            var pad = ' ';
            // Qty, price and total take 4, 6 and 6 characters, so a 48-wide ticket leaves 32 for
            // the name.
            var nameWidth = 小票长度 - 4 - 6 - 6;
            body += GetConfig(EnumsRes.ConfigKey.qty).PadRight(4, pad);
            body += GetConfig(EnumsRes.ConfigKey.Name).PadRight(nameWidth, pad);
            body += GetConfig(EnumsRes.ConfigKey.Price).PadRight(5, pad);
            body += GetConfig(EnumsRes.ConfigKey.Total).PadLeft(6, pad);
            body += Environment.NewLine;
            body += 内容分割线;

            var lineCount = 0;
            var tmpDetails = GetTicketDetails(options.OrderID, AppOrder);
            foreach (var detail in tmpDetails)
            {
                lineCount += 1;
                // Kitchen tickets show PrnQty, the quantity still to send; bills and reprints the full Quantity.
                if (prntype == EnumsRes.PrintType.sendcook)
                {
                    body += detail.PrnQty.GetValueOrDefault().ToString("F0").PadRight(4, pad);
                }
                else
                {
                    body += detail.Quantity.GetValueOrDefault().ToString("F0").PadRight(4, pad);
                }

                // A name with '*' holds language variants; Spanish takes part 0 and wins over
                // Catalan, which takes part 1, and with neither set the full name stays.
                if (detail.ProductName.Contains('*'))
                {
                    if (GetConfigBool(EnumsRes.ConfigKey.SpanishLabel))
                    {
                        detail.ProductName =GetNamePart(detail.ProductName, 0);
                    }
                    else if(GetConfigBool(EnumsRes.ConfigKey.CatalanLabel))
                    {
                        detail.ProductName = GetNamePart(detail.ProductName, 1);
                    }
                }
                // The name is fitted to nameWidth and written back into the detail object.
                detail.ProductName = GetSubStringList(detail.ProductName, nameWidth, ' ');
                body += detail.ProductName;
                // Amounts are padded to 6 but never cut, so 1,234.50 takes 8 characters and pushes
                // the row wider.
                body += detail.UnitPrice.ToString("N2").PadLeft(6, pad);
                body += detail.Total.ToString("N2").PadLeft(6, pad);
                //--内容数据   
                body += Environment.NewLine;
                // These write-backs run once for each detail line, so 打印后取消对应标记 is called as many
                // times as there are lines, always with the same arguments.
                if (!AppOrder && prntype != EnumsRes.PrintType.Reprint)
                {
                    //--增加后打印减菜品数量
                    if (prntype == EnumsRes.PrintType.sendcook)
                    {
                        // The quantity is cast to int, so a fractional quantity such as 1.5 is
                        // passed as 1.
                        await 结账操作菜品数量(detail.ProductID, (int)detail.Quantity.GetValueOrDefault());
                    }
                    //--取消后厨的相应显示
                    if (prntype != EnumsRes.PrintType.sendcook)
                    {
                        await 打印后取消对应标记(options.OrderID, prntype);
                    }
                }
            }
            Console.WriteLine($"商品内容:\n\n{body}");
            body += 内容分割线;
            //--外卖情况下的相应数据
            var tipo = "";
            var metodoPago = "";
            var printIndicaciones = "";

            if (!AppOrder && prntype == EnumsRes.PrintType.sendcook)
            {
                tipo = "";
                // A null or unknown ShipType or PaymentType falls back to takeaway and cash.
                switch (options.ShipType ?? "takeaway")
                {
                    case "takeaway":
                        tipo = "外卖";
                        break;

                    case "inside":
                        tipo = "店内";
                        break;

                    case "takemyself":
                        tipo = "自提";
                        break;

                    default:
                        tipo = "外卖";
                        break;
                }
                metodoPago = "";
                switch (options.PaymentType ?? "cash")
                {
                    case "cash":
                        metodoPago = "现金";
                        break;

                    case "vor":
                        metodoPago = "饭票";
                        break;

                    case "other":
                        metodoPago = "其他";
                        break;

                    default:
                        metodoPago = "现金";
                        break;
                }

                if (!AppOrder && prntype != EnumsRes.PrintType.Reprint)
                {
                    var order = fsql.GetRepository<ResOrders>();
                    var r = order.Select.Where(a => a.OrderID == options.OrderID).First();
                    // Only pending or processing orders are moved to Processing; OrderDate gets
                    // the date alone, RequiredDate the full time, and SubTotal the total computed
                    // above.
                    if (r.Status == OrderStatus.Pending || r.Status == OrderStatus.Processing)
                    {
                        r.Status = OrderStatus.Processing;
                        r.Remark = options.Remark;
                        r.ShipType = tipo;
                        r.PaymentType = metodoPago;
                        r.OrderDate = DateTime.Now.Date;
                        r.RequiredDate = DateTime.Now;
                        r.SubTotal = total;
                        order.Update(r);
                    }
                }
                printIndicaciones = $"Tipo：{tipo}{Environment.NewLine}Metodo de pago： {metodoPago}{Environment.NewLine}" +
                    $"{(string.IsNullOrWhiteSpace(ClientTPV) ? "" : " Impresion：")}{ClientTPV}{Environment.NewLine}{options.Remark}";
            }
            else if (AppOrder || prntype == EnumsRes.PrintType.Delivery)
            {
                // tipo is still "" here, so this just copies the customer ship type.
                tipo += options.CustomerInfo.ShipType;
                metodoPago = options.CustomerInfo.PaymentType;
                printIndicaciones = $"Tipo：{tipo}{Environment.NewLine}Metodo de pago： {metodoPago}{Environment.NewLine}" +
                    $"{(string.IsNullOrWhiteSpace(ClientTPV) ? "" : " Impresion：")}{ClientTPV}{Environment.NewLine}{options.Remark}";
            }
            else
            {
                printIndicaciones = $"{(string.IsNullOrWhiteSpace(ClientTPV) ? "" : "Impresion：")}{ClientTPV}{Environment.NewLine}{options.Remark}";
            }

            //--尾部发票额外信息
            if (!AppOrder)
            {
                // Any error while building the invoice footer is swallowed, and printIndicaciones
                // keeps the text set above.
                try
                {
                    if (qrUrl != null && qrUrl.Length > 0)
                    {
                        // The QR footer is the existing Qr text, the TicketBAI number, then the
                        // code for qrUrl at size 7; it fully replaces the remarks and printer
                        // label.
                        Qr = $"{Qr}{TbaiFacturaID}\r\n";
                        Qr = $"{Qr}{Printer_ESC_POS.QrCode(qrUrl, 7)}\r\n\r\n";
                        printIndicaciones = Qr;
                    }
                    else if (GetConfigBool(EnumsRes.ConfigKey.PrintTaxRates) | FacturaID.Length > 0)
                    {
                        printIndicaciones = 单据税率(tmpDetails);
                    }
                }
                catch
                {

                }
            }

            printIndicaciones = 票脚(options, printIndicaciones);
            var toPay = "";
            decimal Discount = 0;
            if (!AppOrder)
            {
                // A null discount reads as 0, so no subtotal or discount lines are printed.
                Discount = ObjectExtensions.ToDecimal(fsql.Select<ResOrders>().Where(a => a.OrderID == options.OrderID).First(a => a.Discount ?? 0));
            }
            else
            {
                Discount = ObjectExtensions.ToDecimal(fsql.Select<ResAppOrders>().Where(a => a.OrderID == options.OrderID).First(a => a.Discount ?? 0));
            }

            // The subtotal is rebuilt as total plus discount, for example total 45.00 and discount
            // 5.00 print a subtotal of 50.00.
            var descuentos = Discount == 0 ? "" : $"{GetConfig(EnumsRes.ConfigKey.Subtotal)}{(total + Discount):N2}{Environment.NewLine}{GetConfig(EnumsRes.ConfigKey.Discounts)}{Discount:N2}{Environment.NewLine}";

            toPay = $"{descuentos}{GetConfig(EnumsRes.ConfigKey.ToPay)}{total:N2}{Environment.NewLine}";
            if (GetConfigBool(EnumsRes.ConfigKey.PrintKitchenNo1))//--显示厨师单号
            {
                // The kitchen number is the last three digits of the order ID, so 12345 prints 345
                // and 42 prints 42.
                var orderNo = options.OrderID.ToString();
                try
                {
                    toPay += $@"{Environment.NewLine}{GetConfig(EnumsRes.ConfigKey.KitchenNo)} : {
                        (orderNo.Length > 3 ? orderNo.Substring(orderNo.Length - 3, 3) : orderNo)
                    }{Environment.NewLine}";
                }
                catch
                {
                    toPay += $@"{Environment.NewLine}{GetConfig(EnumsRes.ConfigKey.KitchenNo)} : {
                        (orderNo)
                    }{Environment.NewLine}";
                }
            }

            var message = $"{logo}{HeadContent}{body}{toPay}{Environment.NewLine}{printIndicaciones}";
            // When the preview accepts the text, one command with the raw message is returned, and
            // any copy goes to the preview only.
            if (打印预览?.Invoke(message, ClientTPV, null) == true)
            {
                // The extra copy is made only for kitchen sends whose type resolved to takeaway,
                // since tipo is set to "外卖" only on that path.
                if (GetConfigBool(EnumsRes.ConfigKey.Copy) && tipo == "外卖")
                {
                    打印预览?.Invoke(message + $"<Copia>", ClientTPV, null);
                }

                cmds.Add(new PrintCommand(pnrt, message));
                return cmds;
            }
            // The copy flag differs between the two calls: 0 with no label here, 1 with "<Copia>"
            // for the copy.
            cmds.Add(Printer_ESC_POS.PrnTicket(this, logo, HeadContent, body, toPay, printIndicaciones, pnrt, "9100", true, true, false,0,null, cmdsOnly));

            // The second job is added only under the same condition as the preview copy, so only
            // kitchen sends resolved to takeaway get one.
            if (GetConfigBool(EnumsRes.ConfigKey.Copy) && tipo == "外卖")
            {
                cmds.Add(Printer_ESC_POS.PrnTicket(this, logo, HeadContent, body, toPay, printIndicaciones, pnrt, "9100", true, true, false, 1, $"<Copia>", cmdsOnly));
            }

            return cmds;
        }
    }
}
