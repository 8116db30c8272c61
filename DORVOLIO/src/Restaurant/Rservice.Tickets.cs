/*
 * Reads a restaurant order's header and lines from either the regular tables or the app-order
 * tables and shapes them for printing. The same lines can also be read as cook-ticket rows
 * filtered by print type, or as tax summary text. Once a ticket is printed, the order's status is
 * advanced, and the unfinished-order count depends on those statuses. Every query and update goes
 * through the shared `fsql` instance.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using DORVOLIO.Models.Entity;
using DORVOLIO.Models.Dto;
using DORVOLIO.Models.Restaurant;
using DORVOLIO.EnumsRes;


namespace DORVOLIO.Restaurant
{
    public partial class Rservice
    {

        /// <summary>
        /// With `AppOrder` set, the `ResAppOrders` row is projected into a `ResOrders` so callers
        /// get one type from either source.
        /// </summary>
        public ResOrders GetTicket(int prnOrderID, bool AppOrder)
        {
            ResOrders vtOrder;
            if (AppOrder)
            {
                vtOrder = fsql.Select<ResAppOrders>().Where(a => a.OrderID == prnOrderID).First(a => new ResOrders());
            }
            else
            {
                vtOrder = fsql.Select<ResOrders>().Where(a => a.OrderID == prnOrderID).First();
            }
            return vtOrder;
        }

        public List<ResOrderDetails> GetTicketDetails(int prnOrderID, bool AppOrder)
        {
            if (!AppOrder)
            {
                // The two OrderBy calls sort by UserCode length and then by UserCode, so a code
                // such as "9" comes before "10".
                var lstOrderDetails = fsql.Select<ResOrderDetails>().Where(a => a.OrderID == prnOrderID).OrderBy(a => a.UserCode.Length).OrderBy(a => a.UserCode).ToList();
                // Mutates the loaded rows in memory only: a remark is appended to the name (for
                // example "Pizza" and "sin sal" give "Pizza#sin sal"), a missing Quantity becomes
                // 0 and a missing Tax becomes 0.1.
                lstOrderDetails.ForEach(a =>
                 {
                     if (!string.IsNullOrWhiteSpace(a.Remark))
                         a.ProductName += "#" + a.Remark;
                     a.Quantity = a.Quantity ?? 0;
                     a.Tax = a.Tax ?? 0.1f;
                 });
                return lstOrderDetails;

            }
            else
            {
                // Same ordering and clean-up as the branch above, with app-order lines projected
                // into `ResOrderDetails`.
                var lstOrderDetails = fsql.Select<ResAppOrderDetails>().Where(a => a.OrderID == prnOrderID).OrderBy(a => a.UserCode.Length).OrderBy(a => a.UserCode).ToList(a => new ResOrderDetails());
                lstOrderDetails.ForEach(a =>
                {
                    if (!string.IsNullOrWhiteSpace(a.Remark))
                        a.ProductName += "#" + a.Remark;
                    a.Quantity = a.Quantity ?? 0;
                    a.Tax = a.Tax ?? 0.1f;
                });
                return lstOrderDetails;
            }
        }

        public List<string> GetTicketActions(int prnOrderID)
        {
            // Returns each distinct non-empty Action found on the order's lines, one string per
            // value.
            return fsql.Select<ResOrderDetails>().Where(a => a.OrderID == prnOrderID && a.Action != "").GroupBy(a => a.Action).Having(a => a.Count() > 0).ToList(a => a.Key);

        }
        public List<TicketCookDetails> GetTicketCookDetails(int prnOrderID, PrintType prntype, bool userPrintGroup)
        {

            var prntypestr = prntype.ToString();
            var lstOrderDetails = fsql.Select<ResOrderDetails>()
                 .RightJoin(a => a.ProductsLite.ProductID == a.ProductID)
                 .RightJoin(a => a.Category.CategoryID == a.ProductsLite.CategoryID)
                 .Include(a => a.ProductsLite)
                 .Where(a => a.OrderID == prnOrderID)
                 .WhereIf(prntype != PrintType.结账, a => a.Action == prntypestr)//厨打
                 .OrderByIf(userPrintGroup, a => a.ProductsLite.Option2, false)
                 .OrderBy(a => a.Category.PrintGroup)
                 .OrderBy(a => a.UserCode.Length)
                 .OrderBy(a => a.UserCode)
                 .ToList(a => new TicketCookDetails());
            lstOrderDetails.ForEach(a =>
            {
                if (!string.IsNullOrWhiteSpace(a.Remark))
                {
                    // For a bracketed remark, the text between "(" and the first "-" is dropped,
                    // so "(2-sin sal)" becomes "(sin sal)". With no "-", IndexOf gives -1,
                    // Substring(0) keeps the whole remark, and "(x)" becomes "((x)".
                    if (a.Remark.StartsWith("("))
                    {
                        a.Remark = "(" + a.Remark.Substring(a.Remark.IndexOf("-") + 1);
                    }
                    a.ProductName += "#" + a.Remark;
                }

                if (!string.IsNullOrWhiteSpace(a.Action) && (a.Action == "cook" || a.Action == "bar"))
                {
                    // The action is appended straight after the name with no separator.
                    a.ProductName += a.Action;
                }
                a.Quantity = a.Quantity ?? 0;
                a.Option2 = a.Option2 ?? 0;

                if (prntype == PrintType.厨打)
                {
                    // For 厨打 the printed quantity is PrnQty rather than the line's full Quantity.
                    a.Quantity = a.PrnQty ?? 0;
                }


            });
            return lstOrderDetails;

        }

        public Orders_hitory GetTicketHitory(int prnOrderID)
        {
            // The header is matched on FacturaID, while the detail lines below are matched on
            // OrderID.
            return fsql.Select<Orders_hitory>().Where(a => a.FacturaID == prnOrderID).First();
        }

        public List<Orders_hitory_Details> GetTicketDetailsHitory(int prnOrderID)
        {
            return fsql.Select<Orders_hitory_Details>().Where(a => a.OrderID == prnOrderID).OrderBy(a => a.UserCode.Length).OrderBy(a => a.UserCode).ToList();

        }

        public async Task 结账操作菜品数量(int productID, int quantity)
        {
            // Adds quantity to UnitsOnOrder in one SQL update, treating a null stock as 0; a
            // negative quantity lowers it.
            await fsql.Update<Products>().Set(a => a.UnitsOnOrder == (a.UnitsOnOrder ?? 0) + quantity).Where(a => a.ProductID == productID).ExecuteAffrowsAsync();
        }

        public async Task 打印后取消对应标记(int orderID, PrintType prntype)
        {
            // PrintType values without a case here, such as 结账, leave the order untouched.
            switch (prntype)
            {
                case PrintType.打印:
                    // Only this branch also raises PrintTimes by one on each call.
                    await fsql.Update<ResOrders>(orderID)
                        .Set(a => a.Status, OrderStatus.打印出单)
                        .Set(a => a.OrderStatus, OrderStatus.打印出单)
                        .Set(a => a.PrintTimes == a.PrintTimes + 1)
                        .ExecuteAffrowsAsync();


                    break;

                case PrintType.打单:
                    await fsql.Update<ResOrders>(orderID)
                       .Set(a => a.Status, OrderStatus.厨房已做)
                       .Set(a => a.OrderStatus, OrderStatus.厨房已做)
                       .ExecuteAffrowsAsync();


                    break;

                case PrintType.厨打:
                    await fsql.Update<ResOrders>(orderID)
                       .Set(a => a.Status, OrderStatus.厨房已做)
                       .Set(a => a.OrderStatus, OrderStatus.厨房已做)
                       .ExecuteAffrowsAsync();

                    break;
            }
        }



        public string 单据税率(List<ResOrderDetails> items)
        {

            // One row per distinct Tax value, with a null key printed as 10%: for example 0.21
            // prints "21%" followed by the summed BaseTotal, TaxTotal and Total. A null Tax and a
            // 0.1 Tax still form separate groups, so both rows read 10%.
            var taxlist = items.GroupBy(a => a.Tax).Select(g => $"{(g.Key ?? 0.1d) * 100:N0}%    " +
                         $"{g.Sum(a => a.BaseTotal):N2}    " +
                         $"{g.Sum(a => a.TaxTotal):N2}    " +
                         $"{g.Sum(a => a.Total):N2}").ToList();

            var taxTable = "Tipo    Base    IVA    Total" + Environment.NewLine;
            taxlist.ForEach(a => { taxTable += a + Environment.NewLine; });
            return taxTable;
        }

        public string 单据税率(List<Orders_hitory_Details> items)
        {
            // Same summary as the overload above, built from history lines.
            var taxlist = items.GroupBy(a => a.Tax).Select(g => $"{(g.Key ?? 0.1d) * 100:N0}%    " +
                         $"{g.Sum(a => a.BaseTotal):N2}    " +
                         $"{g.Sum(a => a.TaxTotal):N2}    " +
                         $"{g.Sum(a => a.Total):N2}").ToList();
            var taxTable = "Tipo    Base    IVA    Total" + Environment.NewLine;
            taxlist.ForEach(a => { taxTable += a + Environment.NewLine; });
            return taxTable;
        }

        public long  OrderUnFinishCount() {

            // An open table's order is 服务中 (as opened), or 打印出单 / 厨房已做 once its tickets are printed.
            return fsql.Select<ResOrders>().Where(a => a.Status == OrderStatus.服务中 || a.Status == OrderStatus.打印出单 || a.Status == OrderStatus.厨房已做).Count();

       }
    }



}
