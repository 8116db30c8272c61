/*
 * Finds or creates a customer's open order, settles payment on it, opens the cash drawer and
 * builds the automatic print jobs. An open order is one whose status is 未结账 or 修改中. NewOrUpdate
 * resolves the order through GenOrderID and then loads the order's lines, menu and total. Pay
 * closes the order and hands printing, navigation and finishing to the caller's callbacks. The
 * database handle fsql, the configuration lookups and the shared G fields link these steps:
 * G.Global_LastOrderID is set when an order is created and cleared when it is paid.
 */
using Newtonsoft.Json;
using DORVOLIO.Models;
using DORVOLIO.Models.Dto;
using DORVOLIO.Models.Restaurant;
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Data;
using System.Diagnostics;
using System.Drawing.Printing;
using System.Linq;
using System.Linq.Expressions;
using System.Net.Http;
using System.Threading.Tasks;
using FreeSql;
using static FreeSql.Internal.GlobalFilter;
using DORVOLIO.Services;
using DORVOLIO.EnumsRes;

namespace DORVOLIO.Restaurant
{
    public partial class Rservice
    {
        /// <summary>
        /// 在给更改主料的时候用来验证，
        /// 如果不传递ORDERID则只验证用户ID是否存在
        /// </summary>
        /// <param name="orderID"></param>
        /// <param name="customerID"></param>
        /// <returns></returns>
        public bool IsValidad(int? orderID, string customerID)
        {
            // An unknown customer fails at once, whether or not an order ID is given.
            var 有吗 = fsql.Select<ResCustomers>().Where(a => a.CustomerID == customerID).Count();
            if (有吗 == 0) return false;
            if (orderID is null) return true;

            // This passes when the order is open and already belongs to this customer.
            var is_ID = fsql.Select<ResOrders>().Where(a => a.CustomerID == customerID && a.OrderID == orderID &&
            (a.Status == OrderStatus._未结账_ || a.Status == OrderStatus._修改中_)).Count();
            if (is_ID > 0) return true;

            // Otherwise this passes only if no open order with this ID exists at all. An open
            // order held by another customer therefore fails: order 5 open for customer B, asked
            // for by A, gives is_ID 0 and newly 1, so false.
            var newly = fsql.Select<ResOrders>().Where(a => a.OrderID == orderID &&
            (a.Status == OrderStatus._未结账_ || a.Status == OrderStatus._修改中_)).Count();
            return newly == 0;

        }


        /// <summary>
        /// 生成新的OrderID并返回OrderID，自动刷新OrdersMenu菜单
        /// </summary>
        /// <param name="orderID"></param>
        /// <param name="customerID"></param>
        /// <param name="CategoryID"></param>
        /// <param name="SearchText"></param>
        /// <returns></returns>
        public NewOrdersPack NewOrUpdate(int? orderID, string customerID, string customerName, int? CategoryID, string SearchText = null)
        {
            // This stays null for a newly created order, because only an existing order has lines
            // to load.
            List<ResOrdersDto> OrderDetalis = null;
            (var realOrderID, var is_refresh) = GenOrderID(orderID, customerID, customerName);
            // From here on the resolved ID replaces whatever the caller passed, including null or
            // 0.
            orderID = realOrderID;
            if (is_refresh)
            {
                OrderDetalis = RefreshOrderDetalis((int)orderID, null, SearchText);
                // Seeds RemarkCache with the stored remark, so later edits can be compared against
                // it.
                OrderDetalis.ForEach(a => a.RemarkCache = a.Remark);
            }
            var OrdersMenu = this.GetOrdersMenu(orderID, CategoryID, SearchText);

            var Total = OrderTotal((int)orderID, true);
            var Order = fsql.Select<ResOrders>().Where(a => a.OrderID == orderID).First();
            return new NewOrdersPack
            {
                OrderID = (int)orderID,
                OrdersMenu = OrdersMenu,
                OrderDetalis = OrderDetalis,
                Total = Total,
                Order = Order,
            };
        }


        /// <summary>
        /// 读取客户未结账的订单，没有则新建订单
        /// </summary>
        /// <param name="orderID"></param>
        /// <param name="customerID"></param>
        /// <param name="customerName"></param>
        /// <returns>订单号码，是否已有订单</returns>
        public (int RealOrderID, bool) GenOrderID(int? orderID, string customerID, string customerName = null)
        {
            // With no ID given, this takes the customer's lowest-numbered open order.
            if (orderID is null || orderID == 0)
            {
                Debug.WriteLine($"尝试读取服务中的 orderID {orderID}");
                orderID = fsql.Select<ResOrders>().Where(a => a.CustomerID == customerID &&
                (a.Status == OrderStatus._未结账_ || a.Status == OrderStatus._修改中_))
                    .OrderBy(a => a.OrderID)
                    .First(a => a.OrderID);
            }
            else
            {
                // With an ID given, this keeps it only if the order is open and belongs to this
                // customer. Otherwise the lookup yields no ID and a new order is created below.
                orderID = fsql.Select<ResOrders>().Where(a => a.CustomerID == customerID && a.OrderID == orderID &&
                (a.Status == OrderStatus._未结账_ || a.Status == OrderStatus._修改中_))
                    .OrderBy(a => a.OrderID)
                    .First(a => a.OrderID);
            }

            // Both lookups are checked for null and 0, because either can stand for "no matching
            // row".
            if (orderID is null || orderID == 0)
            {
                // New IDs continue from the highest OrderID in the table, whatever its status or
                // customer.
                orderID = fsql.Select<ResOrders>().Max(a => a.OrderID);
                if (orderID is null || orderID == 0)
                {
                    // With an empty table, the first ID is the six-digit yyMMdd stamp times 100
                    // plus 1, so the first order ends in 01.
                    orderID = Convert.ToInt32(DateTime.Now.ToString("yyMMdd")) * 100 + 1;
                }
                else
                {
                    orderID = orderID + 1;
                }

                if (string.IsNullOrWhiteSpace(customerName))
                {
                    // The customer's CompanyName fills in when no name is passed. It is stored in
                    // ShipCity on the new row.
                    customerName = fsql.Select<ResCustomers>().Where(a => a.CustomerID == customerID).First(a => a.CompanyName);
                }

                var res = fsql.Insert<ResOrders>().AppendData(new ResOrders
                {
                    OrderID = orderID.Value,
                    Status = OrderStatus._未结账_,
                    TaxInclude = true,
                    ShipCity = customerName,
                    CustomerID = customerID,
                }).ExecuteAffrows();
                Debug.WriteLine($"插入执行结果{res}, orderID {orderID}");
                // Records the created order in the shared state. Pay clears it again.
                G.Global_LastOrderID = orderID.ToString();
                // false tells NewOrUpdate there are no existing lines to refresh.
                return (orderID.Value, false);
            }

            return (orderID.Value, true);
        }


        public string Pay(
            CustomerPayChange payChange,
            EnumsRes.PayModes Pay_mode = EnumsRes.PayModes.结账
            , Action actionReprint = null
            , Action<string> actionOrderIDStr = null
            , Action actionBackHome = null
            , Action<int> actionFinish = null
            , bool cmdsOnly = false)
        {
            // Unpacks the payment object field by field into the full overload.
            return Pay(payChange.OrderID, payChange.Change
                   , payChange.SubTotal, payChange.Cash,
                   payChange.VISA, payChange.PayOthers, payChange.Vouchers, payChange.PrnTicket,
                   Pay_mode,
                   actionReprint,
                   actionOrderIDStr,
                   actionBackHome,
                   actionFinish,
                   cmdsOnly);
        }


        /// <summary>
        /// 结账服务
        /// </summary>
        /// <param name="orderID">订单号码</param>
        /// <param name="change"></param>
        /// <param name="SubTotal">需要付款的</param>
        /// <param name="Cash">现金</param>
        /// <param name="VISA">信用卡</param>
        /// <param name="PayOthers">其他付款</param>
        /// <param name="Vouchers">代金卷</param>
        /// <param name="Pay_mode"></param>
        /// <param name="PrnTicket">依需要打印小票(由客户端判断是否需要打印)</param>
        /// <param name="actionReprint">打印小票的时候，类似强制打印</param>
        /// <param name="actionOrderIDStr">使用__ORDERID__打印小票单</param>
        /// <param name="actionBackHome">返回首页的操作</param>
        /// <param name="actionFinish">收尾函数，1 正常</param>
        /// <returns></returns>
        public string Pay(int orderID, decimal change, decimal SubTotal, decimal Cash, decimal VISA, decimal PayOthers, decimal Vouchers, bool PrnTicket,
            EnumsRes.PayModes Pay_mode = EnumsRes.PayModes.结账
            , Action actionReprint = null
            , Action<string> actionOrderIDStr = null
            , Action actionBackHome = null
            , Action<int> actionFinish = null
            , bool cmdsOnly = false)
        {
            // Returns an empty string on success or when change is negative, null for a rejected
            // subtotal, and the exception message on any failure.
            try
            {
                // Negative change means the customer has not paid enough, so nothing is saved.
                if (change >= 0)
                {
                    var PayMode = "";
                    if (GetConfigBool(EnumsRes.ConfigKey.允许负数金额订单结账))
                    {
                        // When negative totals are allowed, only a zero subtotal is rejected.
                        if (SubTotal == 0) return null;
                    }
                    else
                    {
                        // Otherwise a zero subtotal still passes and only a negative one is
                        // rejected.
                        if (SubTotal < 0) return null;
                    }


                    // Each nonzero tender appends a tag. Cash 10 with VISA 5 gives "Dinero.VISA.",
                    // and VISA alone gives "VISA.".
                    if (Cash != 0) PayMode = "Dinero.";
                    if (VISA != 0) PayMode += "VISA.";
                    if (PayOthers != 0) PayMode += "Otros.";
                    if (Vouchers != 0) PayMode += "Cupon.";

                    var is_eInvoiceUUID = false;

                    if (!string.IsNullOrEmpty(GetConfig(ConfigKey.打印EInvoice)))
                    {
                        var eInvoiceUUID = 查询电子发票EInvoiceUUID(orderID);
                        // True when no e-invoice UUID is on record (blank or "0"), which forces
                        // the ticket to print.
                        is_eInvoiceUUID = string.IsNullOrWhiteSpace(eInvoiceUUID) || eInvoiceUUID == "0";
                    }

                    // PrintAuto is evaluated before actionReprint is checked, so it runs even when
                    // no reprint callback is given.
                    if ((this.PrintAuto(orderID, VISA != 0, false, S.miniFace) || is_eInvoiceUUID || PrnTicket) && actionReprint != null)
                    {
                        // 打印
                        actionReprint();
                    }

                    // Gets the order's label text so the caller can print it.
                    var OrderIDStr = this.OrderLabelOrderID(orderID);
                    actionOrderIDStr?.Invoke(OrderIDStr);

                    var repo = fsql.GetRepository<ResOrders>();
                    var mRow = repo.Where(a => a.OrderID == orderID).First();

                    // Marks the row paid and stores the tender amounts and tag on it.
                    mRow.Status = OrderStatus._已结帐_;
                    mRow.PayMode = PayMode;
                    mRow.Cash = Cash;
                    mRow.VISA = VISA;
                    mRow.PayOthers = PayOthers;
                    mRow.Vouchers = Vouchers;
                    mRow.TaxInclude = true;
                    mRow.OrderDate = DateTime.Now;
                    mRow.RequiredDate = DateTime.Now;
                    // 凌晨订单应该归类前一天
                    if (DateTime.Now.Hour < 5 && GetConfigBool(ConfigKey.允许凌晨订单结算为前一天))
                    {
                        // Before 05:00, when enabled, the order is dated 23:59:59 of the previous
                        // day. RequiredDate keeps the real payment time.
                        mRow.OrderDate = DateTime.Today.AddSeconds(-1);
                    }

                    repo.Update(mRow);

                    // Adds each line's quantity, converted to an integer, to UnitsOnOrder of the
                    // product matched by UserCode.
                    this.fsql.Update<ResProducts>().Join<ResOrderDetails>((a, b) => a.UserCode == b.UserCode)
                        .Set((a, b) => a.UnitsOnOrder == a.UnitsOnOrder + Convert.ToInt32(b.Quantity))
                        .Where((a, b) => b.OrderID == orderID)
                        .ExecuteAffrows();

                    //是否旧单，旧单支付后返回零售
                    if (Pay_mode == EnumsRes.PayModes.结账 || Pay_mode == EnumsRes.PayModes.修改订单_结账)
                    {
                        // A normal or edited-order checkout returns to the home screen. Other
                        // modes instead clear the split-ticket ID.
                        actionBackHome?.Invoke();
                    }
                    else
                    {
                        G.Global_OrderID_SplitTicket = "";
                    }
                    G.Global_LastOrderID = null;
                    Pay_mode = EnumsRes.PayModes.结账;
                    // 1 is the normal-finish code passed to actionFinish.
                    var type = 1;
                    //打開抽斗
                    OpenDrawer1(cmdsOnly);
                    actionFinish?.Invoke(type);

                }
            }
            catch (Exception ex)
            {
                return ex.Message;
            }

            return "";
        }

      

        /// <summary>
        /// Controlled by the OpenDrawer1 setting. The two drawer methods differ only in their
        /// setting key and the console log line.
        /// </summary>
        public PrintCommand OpenDrawer1(bool cmdsOnly = false)
        {
            //打开钱箱的命令ESC p <m> <t1> <t2>

            if (GetConfigBool(ConfigKey.OpenDrawer1))
            {
                if (cmdsOnly)
                {
                    // In commands-only mode, this returns a command naming the configured printer
                    // for the caller to send, rather than pulsing the printer here.
                    return new PrintCommand(GetConfig(ConfigKey.CFG_Printer), "OpenDrawer");
                }
                else
                {
                    // Sends the drawer pulse directly to the printer held in G.
                    Printer_ESC_POS.Prn_pulse(this.G.CFG_Printer);
                    return new PrintCommand("发送命令");
                }
            }
            // A disabled drawer still returns a command carrying a status text, not null.
            return new PrintCommand("已禁用");
        }

        /// <summary>
        /// Same as OpenDrawer1 but gated by the OpenDrawer setting, and it logs the connection
        /// string and printer first.
        /// </summary>
        public PrintCommand OpenDrawer(bool cmdsOnly = false)
        {
            Console.WriteLine(G.ConnectionString + " \n OpenDrawer: " + this.G.CFG_Printer);
            if (GetConfigBool(ConfigKey.OpenDrawer))
            {
                if (cmdsOnly)
                {
                    return new PrintCommand(GetConfig(ConfigKey.CFG_Printer), "OpenDrawer");
                }
                else
                {
                    Printer_ESC_POS.Prn_pulse(this.G.CFG_Printer);
                    return new PrintCommand("发送命令");
                }
            }
            return new PrintCommand("已禁用");
        }

        /// <summary>
        /// Convert.ToChar throws OverflowException for codes outside 0–65535.
        /// </summary>
        public static string Chr(int AsciiCode) => Convert.ToChar(AsciiCode).ToString();


        //自动打印 print auto
        public async Task<List<PrintCommand>> PrintAuto(int SQL_OrderID, string ticket_txt, PrintOptions options,
            Func<string, string, string, bool> 打印预览, Action<int> onRefresh, bool cmdsOnly = false, bool cookOnly = false, bool forceEInvoice = false)
        {
            // Collects the print jobs produced by each step, in order, for the caller.
            List<PrintCommand> commands = new List<PrintCommand>();

            var customerInfo = this.GetCustomerInfo(SQL_OrderID, false);
            // Adds the order ID and customer details to the shared options, so every print step
            // below sees them.
            options.OrderID = SQL_OrderID;
            options.CustomerInfo = customerInfo;

            //如果需要种类打印，就种类打印返回
            var res = this.GetTicketActions(SQL_OrderID);
            var is_print = false;
            // Each category ticket action prints one ticket through PrintoneBig, and any of them
            // suppresses the checkout ticket below.
            foreach (var action in res)
            {
                commands.AddRange(await this.PrintoneBig(
                    EnumsTools.ToPrintTypeEnum(action),
                    options, 打印预览, cmdsOnly));
                is_print = true;

            }

            if (GetConfigBool(ConfigKey.开启厨单复制到出菜口) && !string.IsNullOrWhiteSpace(ticket_txt))
            {
                // The pass-window copy is skipped when merging is enabled and the single category
                // action already targets the pass printer, which avoids printing twice.
                if (!(GetConfigBool(ConfigKey.厨单分类打印单机打印合并) &&
                      res.Any() && res.Count == 1 &&
                      this.ConventPrinterName(EnumsTools.ToPrintTypeEnum(res[0])) ==
                      GetConfig(ConfigKey.CFG_Printer_CHU)))
                {
                    // The preview delegate handles the text when it returns true. Only when it
                    // returns false is a print job queued for the pass printer on port 9100.
                    if (!打印预览(ticket_txt, "厨单复制到出菜口", null))
                        commands.Add(Printer_ESC_POS.PrnTicket(this, null, null, null, null, ticket_txt,
                            GetConfig(ConfigKey.CFG_Printer_CHU), "9100", false, false, GetConfigBool(ConfigKey.打印缩小适应纸张), 1, "厨单复制到出菜口", cmdsOnly));
                }
            }

            // The checkout ticket prints only when no category ticket was printed and cookOnly is
            // off.
            if (!is_print && !cookOnly)
            {
                commands.AddRange(await this.BuildTicket(SQL_OrderID, PrintType.结账Ticket, options, forceEInvoice,
                    打印预览, null,
                    cmdsOnly));
            }

            // The refresh callback runs after all jobs are built, even when none were added.
            onRefresh?.Invoke(SQL_OrderID);
            return commands;

        }
    }
}
