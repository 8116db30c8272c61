/*
 * Manages restaurant order totals and end-of-day archiving over FreeSql tables of order headers
 * and detail lines linked by OrderID. Archiving refuses to run while OrderUnFinishCount reports
 * unfinished orders. Otherwise it copies paid, invoiced orders into history tables and empties the
 * live tables, keeping one row that carries the highest numbers. Totals sum the discounted detail
 * lines minus the order-level discount and can be written back to SubTotal. RecordHisTotal either
 * cancels an empty table or refreshes its total, and both cancel paths clear the shared
 * G.Global_LastOrderID.
 */
using DORVOLIO.Enums;
using DORVOLIO.EnumsRes;
using DORVOLIO.Models;
using DORVOLIO.Models.Restaurant;
using FreeSql.Internal;
using Newtonsoft.Json;
using System;
using System.Collections.Concurrent;
using System.Data.Common;
using System.Linq;
using System.Runtime.Caching;
using System.Runtime.Caching.Configuration;
using System.Security.Policy;
using static FreeSql.Internal.GlobalFilter;

namespace DORVOLIO.Restaurant
{
    public partial class Rservice
    {
        /// <summary>
        /// 返回是否压入成功
        /// </summary>
        /// <returns></returns>
        public bool 存入历史报表()
        {
            // Returns false before any table is touched, so nothing is archived or deleted while
            // unfinished orders remain.
            if (OrderUnFinishCount() > 0)
            {
                return false;
            }
            // Orders not paid (已结账, as payment stores it) are dropped first, so only paid orders can
            // reach the history tables below.
            fsql.Delete<ResOrders>().Where(x => x.Status != OrderStatus.已结账).ExecuteAffrows();
            // Only details whose order has a nonzero FacturaID and a CustomerID are archived; a
            // null Quantity or Discount becomes 0 before conversion to int or float.
            var historyDetails = fsql.Select<ResOrderDetails>().Where(a => a.Orders.FacturaID != 0 && a.Orders.CustomerID != null).OrderBy(x => x.Orders.FacturaID).ToList(x => new Orders_hitory_Details
            {
                OrderID = x.Orders.FacturaID,
                UserCode = x.UserCode,
                UnitPrice = x.UnitPrice,
                Quantity = Convert.ToInt32(x.Quantity ?? 0),
                ProductName = x.ProductName,
                Discount = Convert.ToSingle(x.Discount ?? 0),
            });

            // Details are written before their order headers. Both are sorted by FacturaID, so
            // history keeps invoice order; both are keyed by FacturaID, as the history report and
            // reprint look them up.
            fsql.Insert(historyDetails).ExecuteAffrows();
            // Uses the same FacturaID and CustomerID filter as the detail copy, so each archived
            // header matches the details archived above.
            fsql.Insert(fsql.Select<ResOrders>().Where(a => a.FacturaID != 0 && a.CustomerID != null)
                .OrderBy(x => x.FacturaID).ToList(x => new Orders_hitory { OrderID = x.FacturaID ?? 0 }))
                .ExecuteAffrows();

            // The maxima must be read before the deletes below; this single re-inserted row keeps
            // the highest FacturaID, AlbaranID and OrderID in the table after it is emptied.
            ResOrders max = new ResOrders
            {
                FacturaID = fsql.Select<ResOrders>().Max(a => a.FacturaID),
                AlbaranID = fsql.Select<ResOrders>().Max(a => a.AlbaranID),
                OrderID = fsql.Select<ResOrders>().Max(a => a.OrderID),
                TaxInclude = true,
            };
            // The always-true condition deletes every row of both live tables.
            fsql.Delete<ResOrders>().Where(a => true).ExecuteAffrows();
            fsql.Delete<ResOrderDetails>().Where(a => true).ExecuteAffrows();
            fsql.Insert<ResOrders>().AppendData(max).ExecuteAffrows();

            // The existence check lets this run on a database without Sys_log_All.
            SQL_quiry1($"if exists(select * from sysobjects where name= 'Sys_log_All')  TRUNCATE table Sys_log_All");

            return true;
        }
        /// <summary>
        /// 获取桌号的折扣额
        /// </summary>
        /// <param name="orderID"></param>
        /// <returns></returns>
        public decimal OrderDiscount(int orderID)
        {
            // A null order discount counts as 0.
            return fsql.Select<ResOrders>().Where(x => x.OrderID == orderID).First(x => x.Discount ?? 0).ToDecimal();
        }
        /// <summary>
        /// 获取桌号的服务费倍数
        /// </summary>
        /// <param name="orderID"></param>
        /// <returns></returns>
        public int OrderBody(int orderID)
        {
            // A null Body counts as 1.
            return fsql.Select<ResOrders>().Where(x => x.OrderID == orderID).First(x => x.Body ?? 1);
        }
        /// <summary>
        /// 获取桌号的正确档案
        /// </summary>
        /// <param name="orderID"></param>
        /// <returns></returns>
        public string OrderLabelOrderID(int orderID)
        {
            // For orderID 12 with label VIP and FacturaID 305 this yields "12- [VIP]305"; with
            // neither set it yields "12-".
            return fsql.Select<ResOrders>().Where(x => x.OrderID == orderID).First(x => Convert.ToString(orderID) + "-" + (x.InvoiceLabel == null ? "" : " [" + x.InvoiceLabel + "]") + (x.FacturaID == null ? "" : Convert.ToString(x.FacturaID)));
        }
        /// <summary>
        /// 获取桌号项目数量
        /// </summary>
        /// <param name="orderID"></param>
        /// <returns></returns>
        public long OrderDetailsCount(int orderID)
        {
            return fsql.Select<ResOrderDetails>().Where(a => a.OrderID == orderID).Count();
        }
        /// <summary>
        /// 获取桌号某服务员的货物总量
        /// </summary>
        /// <param name="orderID"></param>
        /// <param name="userCode"></param>
        /// <returns></returns>
        public decimal OrderDetailsQuantityTotal(int orderID, string userCode)
        {
            // Sums quantities for a single user code, whereas the overload below counts that
            // user's lines.
            return fsql.Select<ResOrderDetails>().Where(a => a.OrderID == orderID && a.UserCode == userCode).Sum(a => a.Quantity);
        }
        /// <summary>
        /// 获取桌号某服务员商品的数量
        /// </summary>
        /// <param name="orderID"></param>
        /// <param name="userCode"></param>
        /// <returns></returns>
        public decimal OrderDetailsCount(int orderID, string userCode)
        {
            // Counts lines like the one-argument overload, but only for one user code and returned
            // as decimal.
            return fsql.Select<ResOrderDetails>().Where(a => a.OrderID == orderID && a.UserCode == userCode).Count();
        }
        /// <summary>
        /// 获取桌号的总金额
        /// </summary>
        /// <param name="orderID"></param>
        /// <returns></returns>
        public decimal OrderTotal(int orderID, bool update = true, bool AppOrder = false)
        {
            decimal total = 0;
            if (!AppOrder)
            {
                try
                {
                    decimal discount = OrderDiscount(orderID);
                    // Discount is a percentage per line: price 10, quantity 3 and discount 20 give
                    // 0.8 × 10 × 3 = 24, and an order discount of 4 leaves 20. Any exception is
                    // swallowed and leaves total at 0.
                    total = fsql.Select<ResOrderDetails>().Where(a => a.OrderID == orderID).Sum(g => (100 - (g.Discount ?? 0)) / 100m * g.UnitPrice * (g.Quantity ?? 0)) - discount;
                }
                catch
                {
                }
                // SubTotal is written even when the sum failed, so it can be set to 0.
                if (update)
                {
                        fsql.Update<ResOrders>().Set(a => a.SubTotal, total).Where(a => a.OrderID == orderID).ExecuteAffrows();
                }
            }
            else
            {
                // App orders read their own tables, are never written back to SubTotal and have no
                // try block, so errors propagate.
                decimal discount = fsql.Select<ResAppOrders>().Where(x => x.OrderID == orderID).First(x => x.Discount ?? 0).ToDecimal();
                total = fsql.Select<ResAppOrderDetails>().Where(a => a.OrderID == orderID).Sum(g => (100 - (g.Discount ?? 0)) / 100 * g.UnitPrice * (g.Quantity ?? 0)) - discount;
            }
            return total;
        }
        public void RecordHisTotal(int orderID)
        {
            // An order with no detail lines is cancelled instead of being totalled.
            if (OrderDetailsCount(orderID) == 0)
            {
                CancelDesk(orderID);
            }
            else
            {
                OrderTotal(orderID);
            }
        }
        /// <summary>
        /// 取消桌面
        /// </summary>
        /// <param name="orderID"></param>
        /// <returns></returns>
        public void CancelDesk(int orderID)
        {
            // With the config flag on and HisTotal set, the order is kept and marked 已取消;
            // otherwise its header and details are deleted.
            if (GetConfigBool(ConfigKey.更改产品名称formString) && fsql.Select<ResOrders>().Where(a => a.OrderID == orderID).First(a => a.HisTotal).HasValue)
            {
                fsql.Update<ResOrders>().Set(a => a.Status, OrderStatus.已取消).Where(a => a.OrderID == orderID).ExecuteAffrows();
            }
            else
            {
                fsql.Delete<ResOrders>().Where(x => x.OrderID == orderID).ExecuteAffrows();
                fsql.Delete<ResOrderDetails>().Where(a => a.OrderID == orderID).ExecuteAffrows();
            }
            // Cleared in both branches.
            G.Global_LastOrderID = "";
        }
        public void CancelEmptyDesk(int orderID)
        {
            // Only the header is deleted, and only when no detail lines exist; the global is
            // cleared either way.
            if (fsql.Select<ResOrderDetails>().Where(a => a.OrderID == orderID).Count() == 0)
            {
                fsql.Delete<ResOrders>().Where(x => x.OrderID == orderID).ExecuteAffrows();
            }

            G.Global_LastOrderID = "";
        }

    }
}
