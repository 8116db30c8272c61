/*
 * Builds the restaurant's customer and table data: a fixed-width text VAT summary from stored
 * e-invoice responses, the customer list, table views with open orders laid over them, and plain
 * customer insert, update and delete. DeskInit first reads open orders, then takes the cached list
 * from GetCustomers, clears the order fields left by earlier calls, and writes the current orders
 * onto matching tables before filtering, sorting and paging. Every call goes through the shared
 * fsql instance, and GetCustomers also uses the shared cache with cacheItemPolicy.
 */
using FreeSql;
using DORVOLIO.Models;
using DORVOLIO.Models.Dto;
using DORVOLIO.Models.Entity;
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Linq;
using DORVOLIO.Models.Restaurant;
using System.Dynamic;
using DORVOLIO.TicketBAI;
using Newtonsoft.Json;

namespace DORVOLIO.Restaurant
{
    public partial class Rservice
    {
        /// <summary>
        /// 获取订单TicketBai
        /// </summary>
        public string 处理IvaDetalles(List<string> ListEInvoiceUUID)
        {
            // An empty list returns "" with no query; the list itself must not be null, since
            // Any() is called on it.
            if (ListEInvoiceUUID.Any())
            {
                string Ivas = string.Empty;
                // Only the ResponseTbai column is read; invoices named "Retorno" are left out,
                // while those with a null name are kept.
                var responses = fsql.Select<E_Invoice>().Where(a => ListEInvoiceUUID.Contains(a.UUID) && (a.CustomerName == null || a.CustomerName != "Retorno")).ToList(a => a.ResponseTbai);
                if (responses.Any())
                {
                    var listIvas = new List<FacturasRespone.Iva>();
                    // Only responses with ErrorCode 0 count; their ivas lists are flattened into
                    // one, so if every response has an error only the header is returned.
                    responses.Where(a => a.ErrorCode == 0).Select(a => a.ivas).ToList().ForEach(a => a.ForEach(b => listIvas.Add(b)));


                    // A deferred query that is enumerated again at each use below; lines at rate
                    // 21 with bases 10 and 5 become one row with base 15, and tipo_re is summed in
                    // the same way as the amounts.
                    var listIvasGroup = listIvas.GroupBy(a => a.tipo_iva).Select(a => new FacturasRespone.Iva()
                    {
                        tipo_iva = a.Key,
                        _base = a.Sum(b => b._base),
                        cuota_iva = a.Sum(b => b.cuota_iva),
                        tipo_re = a.Sum(b => b.tipo_re),
                        cuota_re = a.Sum(b => b.cuota_re),
                        total = a.Sum(b => b.total),
                    });
                    // A zero surcharge total picks the narrow layout without the REQ columns, for
                    // the header and every row alike.
                    bool noSurcharge = listIvasGroup.Sum(a => a.cuota_re) == 0;
                    if (noSurcharge)
                    {
                        // Padded widths 4, 8, 8 and 10 line up with the row's Tipo (3 plus "%"),
                        // then 8, 8 and 10.
                        ObjectUtils.AddNewLine(ref Ivas, "Tipo" + "   Base ".PadLeft(8) + "   IVA  ".PadLeft(8) + "   Total".PadLeft(10), false);
                    }
                    else
                    {
                        // Padded widths 4, 8, 7, 7, 7 and 9 line up with the row values below,
                        // which use the same numbers.
                        ObjectUtils.AddNewLine(ref Ivas, "Tipo" + "  Base ".PadLeft(8) + " IVA ".PadLeft(7) + " REQ ".PadLeft(7) + " C.REQ".PadLeft(7) + " Total ".PadLeft(9), false);
                    }
                    // Rows come out in ascending rate order.
                    foreach (var item in listIvasGroup.OrderBy(a => a.tipo_iva))
                    {
                        if (noSurcharge)
                        {
                            ObjectUtils.AddNewLine(ref Ivas, item.tipo_iva.Format2Num(3, 0) + "%"
                                + item._base.Format2Num(8, 2)
                                + item.cuota_iva.Format2Num(8, 2)
                                + item.total.Format2Num(10, 2), true);
                        }
                        else
                        {
                            ObjectUtils.AddNewLine(ref Ivas, item.tipo_iva.Format2Num(3, 0) + "%"
                        + item._base.Format2Num(8, 2)
                        + item.cuota_iva.Format2Num(7, 2)
                        + item.tipo_re.Format2Num(7, 2)
                        + item.cuota_re.Format2Num(7, 2)
                        + item.total.Format2Num(9, 2), true);
                        }

                    }
                    return Ivas;
                }
            }
            return "";
        }

        /// <summary>
        /// Any non-null forceCount, 0 included, is returned without querying.
        /// </summary>
        public long GetCustomersCount(int? forceCount = null)
        {
            return forceCount ?? fsql.Select<ResCustomersLite>().Count();
        }

        public List<ResCustomersLite> DeskLoad(MesasOptions _reportOptions)
        {

            // Search matches ID, company and phone anywhere in the text, but the address only at
            // its start.
            var lst = fsql.Select<ResCustomersLite>()
                .Include(a => a.groupName)
                .WhereIf(_reportOptions.CusGroupID.HasValue, a => a.CusGroup == _reportOptions.CusGroupID)
                .WhereIf(!string.IsNullOrWhiteSpace(_reportOptions.Search),
            (a => a.CustomerID.Contains(_reportOptions.Search)
            || a.Address.StartsWith(_reportOptions.Search)
            || a.CompanyName.Contains(_reportOptions.Search)
            || a.Phone.Contains(_reportOptions.Search)
            )).OrderBy(a => a.CustomerID.Length).OrderBy(a => a.CustomerID);
            if (_reportOptions.PageLimit.HasValue)
            {
                // The limit is applied in SQL; with no PageLimit, every matching row is returned.
                lst = lst.Limit(_reportOptions.PageLimit.Value);
            }

            return lst.ToList();
        }
        public DeskRes DeskInit(MesasOptions _reportOptions)
        {
            // Orders in the four listed statuses are excluded, and only the seven projected
            // columns are fetched.
            var openOrders = fsql.Select<ResOrders>()
                .WhereIf(!_reportOptions.IsSelectCusGroup2, a => !(a.Status == OrderStatus.Deleted || a.Status == OrderStatus.Close || a.Status == OrderStatus.已结账 || a.Status == OrderStatus.已取消))
                .WhereIf(_reportOptions.IsSelectCusGroup2, a => !(a.Status == OrderStatus.Deleted || a.Status == OrderStatus.Close || a.Status == OrderStatus.已结账 || a.Status == OrderStatus.已取消))
                .ToList(a => new
                {
                    a.CustomerID,
                    a.Status,
                    a.OrderID,
                    a.RequiredDate,
                    a.ShipType,
                    a.SubTotal,
                    a.ShipCustomerID
                });

            var lst = GetCustomers(_reportOptions);
            // The cached list still holds the orders of an earlier call: a table whose order has closed since is free.
            lst.ForEach(a => { a.Status = null; a.OrderID = null; a.SubTotal = 0; a.ShipCustomerID = null; a.ShipCustomerStr = null; });

            // Orders without a CustomerID are skipped, and orders for tables missing from the list
            // are ignored; when several open orders share a table, the last one in query order
            // wins.
            foreach (var item in openOrders.Where(a => a.CustomerID != null).ToList())
            {
                var dsk = lst.AsParallel().FirstOrDefault(a => a.CustomerID == item.CustomerID);
                if (dsk != null)
                {
                    dsk.Status = item.Status;
                    dsk.OrderID = item.OrderID;
                    dsk.RequiredDate = item.RequiredDate;
                    dsk.ShipType = item.ShipType;
                    dsk.SubTotal = item.SubTotal ?? 0;
                    dsk.ShipCustomerID = item.ShipCustomerID;
                    // Built from the table's own fields, giving, for example, "Name", then
                    // "Phone", then "Address, City" on three lines.
                    dsk.ShipCustomerInfo = dsk.CompanyName + Environment.NewLine
                        + dsk.Phone + Environment.NewLine
                        + dsk.Address + ", " + dsk.City;

                    if (!string.IsNullOrWhiteSpace(item.ShipCustomerID))
                    {
                        dsk.ShipCustomerStr = item.ShipCustomerID + " (" + dsk.CompanyName + ")";
                    }
                }
            }
            // From here on, ShipCustomerID holds display text rather than an ID: "" when empty,
            // otherwise "* " plus the company name.
            lst.ForEach(a => a.ShipCustomerID = string.IsNullOrWhiteSpace(a.ShipCustomerID) ? "" : "* " + a.CompanyName);
            if (_reportOptions.CurrentCustomerID != null)
            {
                // With a current customer set, only tables with no order status remain.
                lst = lst.Where(a => !a.Status.HasValue).ToList();
            }
            if (_reportOptions.IsSelectCusGroup2)
            {
                lst = lst.Where(a => a.ShipCustomerID != null).ToList();
            }
            // Descending order on the nullable Status puts tables with an order first and null
            // statuses last; with PageLimit 20 and 30 tables, the busy ones survive the Take
            // below.
            if (_reportOptions.OrderbyBusyDesk || _reportOptions.PageLimit.HasValue && lst.Count > _reportOptions.PageLimit.Value)
            {
                lst = lst.OrderByDescending(a => a.Status).ToList();
            }
            // The count is taken before paging, so DeskConut reports all matching tables and not
            // just the page.
            var deskCount = lst.Count;
            if (_reportOptions.PageLimit.HasValue)
            {
                lst = lst.Take(_reportOptions.PageLimit.Value).ToList();
            }
            return new DeskRes()
            {
                DeskList = lst,
                DeskConut = deskCount
            };
        }
        /// <summary>
        /// 获取缓存版本
        /// </summary>
        public List<ResCustomersDto> GetCustomers(MesasOptions _reportOptions)
        {
            List<ResCustomersDto> lst = null;
            // Null values format as empty text; options left out of the key, such as PageLimit,
            // share one entry.
            var cacheKey = string.Format("GetCustomer_{0}_{1}_{2}_{3}", fsql.Ado.ConnectionString, _reportOptions.WhereSQL, _reportOptions.Search, _reportOptions.CusGroupID);
            if (cache.Get(cacheKey) != null)
            {
                // The cached list instance itself is returned, and DeskInit writes order fields
                // onto its items (clearing those of an earlier call first).
                lst =cache.Get(cacheKey) as List<ResCustomersDto>;
            }
            else
            {

                // Search here matches only company and phone, unlike DeskLoad, and WhereSQL is
                // added as a SQL text condition.
                var sql = fsql.Select<ResCustomersDto>()
                .Include(a => a.groupName)
                .WhereIf(!string.IsNullOrWhiteSpace(_reportOptions.WhereSQL), _reportOptions.WhereSQL)
                .WhereIf(!string.IsNullOrWhiteSpace(_reportOptions.Search),
                    (a => a.CompanyName.Contains(_reportOptions.Search)
                    || a.Phone.Contains(_reportOptions.Search)
                    ))
                .WhereIf(_reportOptions.CusGroupID.HasValue, a => a.CusGroup == _reportOptions.CusGroupID)
                .OrderBy(a => a.CusGroup).OrderBy(a => a.CustomerID.Length).OrderBy(a => a.CustomerID);
                lst = sql.ToList();
                // The list is added to the cache with the shared cacheItemPolicy.
                if (lst != null) cache.Add(cacheKey, lst, cacheItemPolicy);
            }
            return lst;

        }

        public int TestAddCustomers()
        {
            // Numbering starts after the current row count; with 50 rows, IDs run from "51" to
            // "1050" and phones from 888800051 to 888801050.
            var firstID = fsql.Select<ResCustomersLite>().Count() + 1;
            List<ResCustomersLite> res = new List<ResCustomersLite>();
            for (int i = 0; i < 1000; i++)
            {
                var fakeID = (Convert.ToInt32(firstID) + i).ToString();
                var fakePhone = (888800_000 + Convert.ToInt32(firstID) + i).ToString();
                var newRow = new ResCustomersLite()
                {
                    username = fakeID,
                    password = fakeID,
                    CustomerID = fakeID,
                    CompanyName = fakePhone,
                    Address = "",
                    City = "",
                    PostalCode = "",
                    Phone = fakePhone,
                    CusGroup = 2,
                    TaxNumber = "",
                    Color = "White"
                };
                res.Add(newRow);
            };
            // All 1000 rows go in one insert, and the affected row count is returned.
            return fsql.Insert<ResCustomersLite>().AppendData(res).ExecuteAffrows();
        }
        public long DeleteCustomer(string CustomerID)
        {
            // Removes every row with that CustomerID and returns how many went, 0 when none
            // matched.
            return fsql.Delete<ResCustomersLite>().Where(a => a.CustomerID == CustomerID).ExecuteAffrows();

        }
        public long AddCustomer(ResCustomersLite item)
        {
            return fsql.Insert<ResCustomersLite>().AppendData(item).ExecuteAffrows();
        }
        public long EditCustomer(ResCustomersLite item)
        {
            // SetSource matches the row by the item's primary key, and username and password are
            // left out, so their stored values are kept.
            return fsql.Update<ResCustomersLite>().SetSource(item).IgnoreColumns(a => new
            {
                a.username,
                a.password,
            }).ExecuteAffrows();
        }
        public ResReportFull LoadOrder(OrdersOptions _reportOptions = null)
        {
            return null;
        }
    }
}
