/*
 * Handles restaurant app orders: it computes an order's total and discount, builds the desk list
 * of customers with their open orders, settles an order by payment, and purges settled orders.
 * AppDeskInit overlays the fetched app orders onto the customers from GetCustomers, then filters
 * and pages the result. AppPay marks an app order 已结账, copies its detail lines into
 * ResOrderDetails under an ID from GenOrderID, and recalculates that order with OrderTotal.
 * 清空已结账单据 removes the details and headers of settled app orders. All data access goes through the
 * shared fsql instance.
 */
using DORVOLIO.Models;
using DORVOLIO.Models.Restaurant;
using FreeSql.Internal.CommonProvider;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using DateTime = System.DateTime;

namespace DORVOLIO.Restaurant
{
    public partial class Rservice
    {
        /// <summary>
        /// 计算应用订单的总价（原单据通奢）
        /// </summary>
        /// <param name="orderID"></param>
        /// <returns></returns>
        public decimal AppOrderTotal(int orderID, bool update = true)
        {
            // The empty catch leaves total at 0 if the discount lookup or the sum throws, so with
            // update true a failed calculation still writes 0 into SubTotal.
            decimal total = 0;
            try
            {
                var discount = AppOrderDiscount(orderID);
                // Each line contributes (100 - Discount) / 100 * UnitPrice * Quantity, with a null
                // Discount or Quantity taken as 0. The order-level discount is subtracted once
                // from the summed lines, not per line.
                total = fsql.Select<ResAppOrderDetails>().Where(a => a.OrderID == orderID).Sum(g => ((100) - (g.Discount ?? 0)) / 100 * g.UnitPrice * (g.Quantity ?? 0)) - discount;
            }
            catch
            {
            }
            // Passing update false only computes the value and leaves ResAppOrders.SubTotal
            // untouched.
            if (update)
            {
                fsql.Update<ResAppOrders>().Set(a => a.SubTotal, total)
                    .Where(a => a.OrderID == orderID).ExecuteAffrows();
            }
            return total;
        }
        /// <summary>
        /// 计算应用优惠价格
        /// </summary>
        /// <param name="orderID"></param>
        /// <returns></returns>
        public decimal AppOrderDiscount(int orderID) => fsql.Select<ResAppOrders>().Where(a => a.OrderID == orderID).First(a => a.Discount ?? 0).ToDecimal(); 

        public DeskRes AppDeskInit(MesasOptions _reportOptions)
        {
            // Exactly one WhereIf applies. Normally cancelled and settled orders are excluded.
            // With IsSelectCusGroup2, cancelled and 未开单 orders are excluded, so settled ones are
            // kept.
            var appOrders = fsql.Select<ResAppOrders>().WhereIf(_reportOptions.IsSelectCusGroup2 == false, a => a.Status != OrderStatus.已取消 && a.Status != OrderStatus.已结账)
                .WhereIf(_reportOptions.IsSelectCusGroup2 == true, a => a.Status != OrderStatus.已取消 && a.Status != OrderStatus.未开单)
                .ToList(a => new
            {
                a.CustomerID,
                a.Status,
                a.OrderID,
                a.RequiredDate,
                a.ShipType,
                a.SubTotal,
                a.FingerCode,
            });
            var list = GetCustomers(_reportOptions);
            List<ResCustomersDto> data3 = new List<ResCustomersDto>();
            // Orders without a CustomerID are skipped. If one customer has several orders, each
            // later order overwrites the fields set by the earlier one.
            foreach (var appOrder in appOrders.Where(a => a.CustomerID != null).ToList())
            {
                // Customers with no matching order keep the status and totals that GetCustomers
                // gave them.
                var cus = list.AsParallel().Where(a => a.CustomerID == appOrder.CustomerID).FirstOrDefault();
                if (cus != null)
                {
                    cus.Status = appOrder.Status;
                    cus.OrderID = appOrder.OrderID;
                    cus.RequiredDate = appOrder.RequiredDate;
                    cus.ShipType = appOrder.ShipType;
                    cus.SubTotal = appOrder.SubTotal.GetValueOrDefault();
                    cus.ShipCustomerID = appOrder.FingerCode;
                    // This is a multi-line block: company name, then phone, then "address, city".
                    cus.ShipCustomerInfo = cus.CompanyName + Environment.NewLine + cus.Phone + Environment.NewLine + cus.Address + ", " + cus.City;
                    // With a FingerCode the display reads "code (company)". Otherwise it is just
                    // the company name.
                    if (!string.IsNullOrWhiteSpace(appOrder.FingerCode))
                    {
                        cus.ShipCustomerStr = $"{appOrder.FingerCode} ({cus.CompanyName})";
                    }
                    else
                    {
                        cus.ShipCustomerStr = cus.CompanyName;
                    }
                }
                if (cus != null && list.AsParallel().Where(a => a.CustomerID == appOrder.CustomerID).FirstOrDefault() == null)
                {
                    list.Add(cus);
                }
            }

            // When a current customer is set, only entries still in 未开单 status remain.
            if (_reportOptions.CurrentCustomerID != null)
            {
                list = list.Where(a => a.Status == OrderStatus.未开单).ToList();
            }
            if (_reportOptions.IsSelectCusGroup2)
            {
                list = list.Where(a => a.ShipCustomerID != null).ToList();
            }

            // Sorting happens only when the list exceeds the limit, so the Take below keeps the
            // entries with the highest Status values.
            if (_reportOptions.PageLimit.HasValue && list.Count > _reportOptions.PageLimit.Value)
            {
                list = list.OrderByDescending(a => a.Status).ToList();
            }
            // The count is taken before truncation, so DeskConut reports every match and not just
            // the returned page.
            var deskCount = list.Count;
            if (_reportOptions.PageLimit.HasValue)
            {
                list = list.Take(_reportOptions.PageLimit.Value).ToList();
            }
            return new DeskRes { DeskList = list, DeskConut = deskCount };
        }

        /// <summary>
        /// 收银
        /// </summary>
        public string AppPay(CustomerPayChange payChange, DORVOLIO.EnumsRes.PayModes Pay_mode = DORVOLIO.EnumsRes.PayModes.默认, Action actionReprint = null, Action<string> actionOrderIDStr = null, Action actionBackHome = null, Action<int> actionFinish = null, bool cmdsOnly = false) => AppPay(payChange.OrderID, payChange.Change, payChange.SubTotal, payChange.Cash, payChange.VISA, payChange.PayOthers, payChange.Vouchers, payChange.PrnTicket, Pay_mode, actionReprint, actionOrderIDStr, actionBackHome, actionFinish, cmdsOnly);
        /// <summary>
        /// Returns null when the subtotal check rejects the bill, "" when change is negative, the
        /// empty msg on success, and an exception's message on any failure.
        /// </summary>
        public string AppPay(
int orderID, decimal change, decimal SubTotal,
decimal Cash,
decimal VISA,
decimal PayOthers,
decimal Vouchers,
bool PrnTicket,
DORVOLIO.EnumsRes.PayModes Pay_mode = DORVOLIO.EnumsRes.PayModes.默认, Action actionReprint = null, Action<string> actionOrderIDStr = null, Action actionBackHome = null, Action<int> actionFinish = null, bool cmdsOnly = false)
        {
            try
            {
                // Negative change means the payment does not cover the bill, and the order is left
                // untouched.
                if (change >= 0)
                {
                    try
                    {
                        string msg = "";
                        //已计算的总价: with 单据零元也出票 a zero bill is settled too, a negative one never
                        if (GetConfigBool(EnumsRes.ConfigKey.单据零元也出票) ? (SubTotal < 0) : (SubTotal <= 0))
                        {
                            return null;
                        }
                        actionReprint?.Invoke();

                        var repository = fsql.GetRepository<ResAppOrders>();
                        // The details are loaded together with the header because they are copied
                        // to the real order below.
                        ResAppOrders orderItem = repository.Where(a => a.OrderID == orderID).IncludeMany(a => a.AppOrderDetailss).First();

                        orderItem.Status = OrderStatus.已结账;
                        orderItem.PayMode = msg;
                        orderItem.Cash = Cash;
                        orderItem.VISA = VISA;
                        orderItem.PayOthers = PayOthers;
                        orderItem.Vouchers = Vouchers;
                        orderItem.TaxInclude = true;
                        orderItem.OrderDate = DateTime.Now;
                        orderItem.RequiredDate = DateTime.Now;
                        // Between midnight and 05:00, when 深夜转账 is enabled, OrderDate is set to
                        // 23:59:59 of the previous day so the sale counts for that business day.
                        // RequiredDate keeps the actual time.
                        if (DateTime.Now.Hour < 5 && GetConfigBool(EnumsRes.ConfigKey.深夜转账))
                        {
                            orderItem.OrderDate = DateTime.Today.AddSeconds(-1);
                        }
                        repository.Update(orderItem);

                        // The real order ID comes from GenOrderID and belongs to the same customer
                        // as the app order.
                        var res = GenOrderID(null, orderItem.CustomerID);
                        var appMark = orderID.ToString();
                        // If the ID's digits begin with today's date as yyyyMMdd, those eight
                        // characters are dropped, and only the remaining suffix goes into the
                        // remark.
                        if (appMark.StartsWith($"{DateTime.Today:yyyyMMdd}"))
                        {
                            appMark = appMark.Remove(0, 8);
                        }
                        // Each copied line is re-pointed to the real order and its remark gets
                        // "(FingerCode-suffix)" appended, which traces it back to the app order.
                        orderItem.AppOrderDetailss.ForEach(a =>
                        {
                            a.OrderID = res.RealOrderID;

                            a.Remark = a.Remark + "(" + orderItem.FingerCode + "-" + appMark + ")";
                        });
                        fsql.Insert<ResOrderDetails>()
                            .AppendData(orderItem.AppOrderDetailss)
                            .ExecuteAffrows();
                        // This must run after the insert so the real order's totals include the
                        // copied lines.
                        OrderTotal(res.RealOrderID);
                        Pay_mode = DORVOLIO.EnumsRes.PayModes.默认;
                        actionFinish?.Invoke(res.RealOrderID);
                        return msg;
                    }
                    catch (Exception err1)
                    {
                        return err1.Message;
                    }
                }
                return "";
            }
            catch (Exception err)
            {
                return err.Message;
            }
        }
        public bool 清空已结账单据()
        {
            var ids = fsql.Select<ResAppOrders>()
                .Where(a => a.Status == OrderStatus.已结账)
                .ToList(a => a.OrderID);
            // Details are deleted by the collected IDs before the headers, with a null OrderID
            // matched as 0.
            var deletedDetails = fsql.Delete<ResAppOrderDetails>().Where(a => ids.Contains(a.OrderID ?? 0)).ExecuteAffrows();
            var deletedOrders = fsql.Delete<ResAppOrders>()
      .Where(a => a.Status == OrderStatus.已结账).ExecuteAffrows();
            // Returns true if at least one detail or header row was removed.
            return deletedDetails > 0 || deletedOrders > 0;
        }
    }
}
