/*
 * Order-screen operations on a restaurant order, all run through the fsql FreeSql instance:
 * changing the order's customer, guest count and discount, clearing or listing its detail lines,
 * building the product menu and searching lists already in memory. RefreshOrderDetalis and
 * OldOrdersMenu build raw SQL whose shape depends on the passPrecator and OrderMenu config flags.
 * GetMenus uses a typed query and caches its result. GetOrdersMenu passes GetMenus output to
 * NewOrdersMenu when an order is given. MenuSearch and OrdersDtoSearch filter loaded lists without
 * touching the database, and UpdateRemark takes the ResOrdersDto rows that RefreshOrderDetalis
 * returns, using RemarkCache as the old remark to match.
 */
using DORVOLIO.EnumsRes;
using DORVOLIO.Models.Dto;
using DORVOLIO.Models.Restaurant;
using System;
using System.CodeDom;
using System.Collections;
using System.Collections.Generic;
using System.Dynamic;
using System.Linq;
using System.Linq.Expressions;
using System.Runtime.Caching;
using System.Net.Http;
using Newtonsoft.Json;
using Newtonsoft.Json.Converters;
using FreeSql;
using FreeSql.DataAnnotations;
using Newtonsoft.Json.Linq;




namespace DORVOLIO.Restaurant
{
    public partial class Rservice
    {
        /// <summary>
        /// Overwrites the order's CustomerID, then returns the CompanyName of the target customer.
        /// </summary>
        public string ChangeDesk(int orderID,string customerID)
        {
            fsql.Update<ResOrders>().Set(a => a.CustomerID, customerID).Where(a => a.OrderID == orderID).ExecuteAffrows();
            return fsql.Select<ResCustomers>().Where(a => a.CustomerID == customerID).First(a => a.CompanyName);
        }

        /// <summary>
        /// The guest count is stored in the order's Body column.
        /// </summary>
        public void ChangePersons(int orderID,int persons)
        {
            fsql.Update<ResOrders>().Set(a => a.Body, persons).Where(a => a.OrderID == orderID).ExecuteAffrows();
        }
        /// <summary>
        /// After the discount is saved, the total is recomputed by OrderTotal and returned, so the
        /// caller gets the discounted figure in one call.
        /// </summary>
        public decimal ChangeDiscount(int orderID, float discount)
        {
            fsql.Update<ResOrders>().Set(a => a.Discount, discount).Where(a => a.OrderID == orderID).ExecuteAffrows();
            return OrderTotal(orderID, true, false);
        }
        /// <summary>
        /// Deletes every detail line of the order. Returns false when the order had no lines and
        /// true when at least one was removed.
        /// </summary>
        public bool EmptyOrderDetails(int orderID)
        {
            return fsql.Delete<ResOrderDetails>().Where(a => a.OrderID == orderID).ExecuteAffrows()>0;
        }
        /// <summary>
        /// Returns one row per distinct combination of code, remarks, action, name and price, with
        /// summed quantities. For example, two detail rows of code A1 with Quantity 1 and 2 and the
        /// same remark come back as one row with Quantity 3.
        /// </summary>
        public List<ResOrdersDto> RefreshOrderDetalis(int orderID, string prntype = null, string searchText = null)
        {
            var wherestr = "";
            var Quantity = "Quantity";
            var searchFilter = "";
            // "Cook" matches by prefix, so any Action starting with Cook is included, while other
            // print types must match exactly. With any print type the summed column switches from
            // Quantity to PrnQty, the amount still to print. An empty print type (全部) is no filter.
            if (prntype != null && prntype == "Cook")
            { wherestr = $" and [Action] like '{prntype}%'"; Quantity = "PrnQty"; }
            else if (!string.IsNullOrEmpty(prntype))
            { wherestr = " and [Action]=@prntype"; Quantity = "PrnQty"; }
            // The search filter is added to the WHERE clause through the @searchText parameter.
            if (searchText != null)
            { searchFilter = " and [Order Details].ProductName like '%' + @searchText + '%'"; }



            // With passPrecator on, Categories is joined so each row carries its PrintGroup and
            // rows sort by it first. With it off, PrintGroup is the constant 0.
            if (GetConfigBool(ConfigKey.passPrecator))
            {
                if (searchText != null)
                { searchFilter = " and [Order Details].ProductName like '%' + @searchText + '%'"; }
                // Construir la consulta SQL usando una variable temporal para Quantity
                string sql = $@"
SELECT   
    SUM([Order Details].{Quantity}) AS Quantity, 
    [Order Details].UserCode, 
    [Order Details].Remark, 
    Products.Remark as PRemark, 
    [Order Details].Action, 
    [Order Details].ProductName, 
    [Order Details].UnitPrice, 
    SUM([Order Details].PrnQty) AS PrnQty,
    Categories.PrintGroup 
FROM Categories RIGHT OUTER JOIN
    Products ON Categories.CategoryID = Products.CategoryID RIGHT OUTER JOIN
    [Order Details] ON Products.ProductID = [Order Details].ProductID
WHERE OrderID = {orderID}{wherestr}{searchFilter} 
GROUP BY Categories.PrintGroup,[Order Details].UserCode, [Order Details].Remark,Products.Remark, [Order Details].Action, [Order Details].ProductName, [Order Details].UnitPrice
HAVING(SUM([Order Details].Quantity) <> 0)";

                // HAVING keeps only groups whose net Quantity is not zero, so an item added with 2
                // and taken back with -2 drops out even when a print type makes the first column
                // PrnQty. Sorting by code length before code puts A9 ahead of A10.
                return fsql.Select<ResOrdersDto>()
                          .WithSql(sql, new { prntype, searchText })
                          .OrderBy(a => a.PrintGroup) // Ordering by PrintGroup + UserCode.Length + UserCode
                          .OrderBy(a => a.UserCode.Length)
                          .OrderBy(a => a.UserCode)
                          .ToList();
            }
            else
            {
                // Similar a lo anterior, pero sin PrintGroup 
                string sql = $@"
SELECT  
    SUM([Order Details].{Quantity}) AS Quantity, 
    [Order Details].UserCode, 
    [Order Details].Remark,
    Products.Remark as PRemark,
    [Order Details].Action, 
    [Order Details].ProductName, 
    [Order Details].UnitPrice, 
    SUM([Order Details].PrnQty) AS PrnQty, 
    0 AS PrintGroup 
FROM [Order Details] RIGHT OUTER JOIN Products ON Products.ProductID = [Order Details].ProductID 
WHERE (OrderID = {orderID}) {wherestr} {searchFilter} 
    GROUP BY [Order Details].UserCode, [Order Details].Remark,Products.Remark, [Order Details].Action, [Order Details].ProductName, [Order Details].UnitPrice
HAVING(SUM([Order Details].Quantity) <> 0)";

                // Both branches return the same column set, so ResOrdersDto maps either one. Here
                // the ordering is by code length and then code only.
                return fsql.Select<ResOrdersDto>()
                          .WithSql(sql, new { prntype, searchText })
                          .OrderBy(a => a.UserCode.Length) // Ordering by UserCode.Length + UserCode
                          .OrderBy(a => a.UserCode)
                          .ToList();
            }
        }
        /// <summary>
        /// With no order, the plain menu is returned and AllItems is ignored because false is
        /// passed. With an order, the menu that honours AllItems goes to NewOrdersMenu.
        /// </summary>
        public List<ResOrdersMenu> GetOrdersMenu(int? orderID, int? categoryID, string SearchText = null, bool AllItems = false)
        {
            if (orderID is null) { return GetMenus(categoryID, SearchText, false); }
            var Menus = GetMenus(categoryID, SearchText, AllItems);
            //calcular la lista de lo que hay en la comanda
            return NewOrdersMenu(orderID, Menus);
        }

        /// <summary>
        /// Menu built in one query that left-joins each product to its summed quantity, remark and
        /// action in the given order. Products absent from the order come back with null Quantity,
        /// and a product ordered under several remark or action groups appears once per group.
        /// </summary>
        private List<ResOrdersMenu> OldOrdersMenu(int? orderID, int? categoryID, string SearchText)
        {
            // Picks the price column from the order's customer group: a null or zero UsePrice2
            // selects UnitPrice, and anything else selects UnitPrice2. The returned text is then
            // placed in the query as a column name.
            var priceColumn = $@"SELECT 
case when CusGroupName.UsePrice2 is null or CusGroupName.UsePrice2=0 
    then 'UnitPrice' 
    else 'UnitPrice2' end 
    as isUsePrice2 
FROM Customers INNER JOIN
    CusGroupName ON Customers.CusGroup = CusGroupName.CusGroupID 
where Customers.CustomerID = (select CustomerID from Orders where OrderID ={orderID})";
            priceColumn = SQL_quiry1(priceColumn);
            // When no customer or group matches, no value comes back, so the standard UnitPrice
            // column is used.
            if (priceColumn is null || priceColumn.Length == 0)
            { priceColumn = "UnitPrice"; }
            var categoryWhere = "";
            var productWhere = "";
            // Filters on category, search text or both. productWhere is appended after categoryWhere, and
            // both are placed in the query text.
            if (categoryID.HasValue && SearchText is object)
            {
                categoryWhere = $" where Categories.CategoryID={categoryID} and ProductName like '%' + @SearchText + '%'";
                productWhere = " where Products.ProductName like '%' + @SearchText + '%'";
            }
            else if (categoryID.HasValue)
            {
                categoryWhere = $" where Categories.CategoryID={categoryID}";
            }
            else if (SearchText is object)
            {
                categoryWhere = " where ProductName like '%' + @SearchText + '%'";
                productWhere = " where Products.ProductName like '%' + @SearchText + '%'";
            }

            // Both strings follow the same flag. When it is on, PrintGroup is selected, grouped
            // and sorted first. When it is off, the column is a null literal and the GROUP BY
            // prefix is empty.
            var printGroup = GetConfigBool(ConfigKey.passPrecator) ? "Categories.PrintGroup," : "";
            var idPrintGroup = GetConfigBool(ConfigKey.passPrecator) ? "Categories.PrintGroup" : "null";

            // When OrderMenu is off, products are sorted by category before code.
            var orderByCategory = GetConfigBool(ConfigKey.OrderMenu) ? "" : "Products.CategoryID,";
            // Every non-aggregated selected expression, including the cast Picture, is repeated in
            // GROUP BY, so a new column must be added to both lists.
            string sql = $@"SELECT 
                Products.ProductID,
                Products.UserCode, 
                Products.ProductName, 
                Products.Remark as PRemark,
                Products.ProductName2, 
                Products.{priceColumn} as UnitPrice, 
                Products.CategoryID, 
                Products.Step, 
                Products.limitQty, 
                derivedtbl_1.Quantity AS Quantity,
                derivedtbl_1.Remark,
                derivedtbl_1.[action],
                0 as UnitPrice2,
                CAST(Products.Picture AS varchar(MAX)) AS Picture, 
                Products.Color,
                Categories.CategoryName,
                {idPrintGroup} as PrintGroup  
            FROM Products LEFT OUTER JOIN
                Categories ON Products.CategoryID = Categories.CategoryID  LEFT OUTER JOIN 
                (SELECT top(100) percent SUM(Quantity) AS Quantity, UserCode, Remark ,[action]
                    FROM [Order Details]
                    WHERE OrderID ={orderID} 
                    GROUP BY UserCode,Remark,[action]) AS derivedtbl_1 ON derivedtbl_1.UserCode = Products.UserCode
                    {categoryWhere} {productWhere}
                    GROUP BY {printGroup}
                    Products.UserCode,  Products.ProductName, Products.Remark,  Products.ProductName2,
                    Products.{priceColumn},    Products.ProductID, Products.CategoryID,    Products.Step,
                    Products.limitQty,     derivedtbl_1.Quantity,  derivedtbl_1.Remark,    derivedtbl_1.[action],
                    CAST(Products.Picture AS varchar(MAX)),Products.Color,Categories.CategoryName";
            string order = $" order by {printGroup} {orderByCategory}LEN(Products.UserCode),Products.UserCode";

            // Sort priority is PrintGroup, then CategoryName, then CategoryID, each applied only
            // when its flag allows, followed by code length and code.
            return fsql.Select<ResOrdersMenu>().WithSql(sql, new { SearchText })
                .OrderByIf(GetConfigBool(ConfigKey.passPrecator), a => a.PrintGroup)
                .OrderByIf(GetConfigBool(ConfigKey.OrderbyCategoryName), a => a.CategoryName)
                .OrderByIf(!GetConfigBool(ConfigKey.OrderMenu), a => a.CategoryID)
                .OrderBy(a => a.UserCode.Length)
                .OrderBy(a => a.UserCode)
                .ToList();
        }

        public List<ResOrdersMenu> GetMenus(int? categoryID = null, string SearchText = null, bool AllItems = false)
        {
            // The connection string is part of the key, so two databases never share a cached
            // menu. Every argument is also in the key, so each distinct search text gets its own
            // entry.
            string cacheKey = $"GetMenus_{fsql.Ado.ConnectionString}_{categoryID}_{SearchText}_{AllItems}";

            if (cache.Get(cacheKey) != null)
            {
                // The cached list instance itself is returned, so every caller with the same key
                // shares one object.
                return cache.Get(cacheKey) as List<ResOrdersMenu>;
            }

            // AllItems drops only the category condition, and the name search still applies. For
            // example, categoryID 3 with "soup" gives category-3 soups, and with AllItems true it
            // gives soups from any category. UnitPrice2 falls back to UnitPrice when empty.
            // Quantity and Remark stay null because no order is read.
            var items = fsql.Select<ResProducts>()
                            .WhereIf(!AllItems && categoryID.HasValue && SearchText != null, a => a.CategoryID == categoryID && a.ProductName.Contains(SearchText))
                            .WhereIf(!AllItems && categoryID.HasValue && SearchText == null, a => a.CategoryID == categoryID)
                            .WhereIf(SearchText != null, a => a.ProductName.Contains(SearchText))
                            .OrderByIf(GetConfigBool(ConfigKey.passPrecator), a => a.resCategories.PrintGroup)
                            .OrderByIf(GetConfigBool(ConfigKey.OrderbyCategoryName), a => a.resCategories.CategoryName)
                            .OrderByIf(!GetConfigBool(ConfigKey.OrderMenu), a => a.CategoryID)
                            .OrderBy(a => a.UserCode.Length)
                            .OrderBy(a => a.UserCode).ToList(a => new ResOrdersMenu
                            {
                                ProductID = a.ProductID,
                                UserCode = a.UserCode,
                                ProductName = a.ProductName,
                                PRemark = a.Remark,
                                ProductName2 = a.ProductName2,
                                UnitPrice = a.UnitPrice,
                                UnitPrice2 = a.UnitPrice2 ?? a.UnitPrice,
                                CategoryID = a.CategoryID,
                                Color = a.Color,
                                Quantity = null,
                                Remark = null,
                                Picture = a.Picture,
                                CategoryName = a.resCategories.CategoryName,
                                PrintGroup = GetConfigBool(ConfigKey.passPrecator) ? a.resCategories.PrintGroup : null
                            });
            
            // MemoryCache.Add leaves an existing entry in place if the same key was stored first.
            // cacheItemPolicy governs how long the entry lives.
            if (items != null) cache.Add(cacheKey, items, cacheItemPolicy);

            return items;
        }
        /// <summary>
        /// Filters an already-loaded menu in memory. A blank search with no category returns the
        /// input list itself. Otherwise a new list is returned.
        /// </summary>
        public List<ResOrdersMenu> MenuSearch(List<ResOrdersMenu> items, int? categoryID, string SearchText = null)
        {
            if (string.IsNullOrWhiteSpace(SearchText) && !categoryID.HasValue) { return items; }

            List<ResOrdersMenu> items2 = new List<ResOrdersMenu>();
            items2.AddRange(items);
            IEnumerable<ResOrdersMenu> query = items2.AsEnumerable();


            // A row matches if its code starts with the text (case-sensitive StartsWith) or if
            // name, remark, product remark or second name contains it, ignoring case. For example,
            // "12" matches code 120 and any name containing 12.
            if (!string.IsNullOrWhiteSpace(SearchText))
            {
                query = query
           .Where(a =>
               (a.UserCode.StartsWith(SearchText)) ||
               ((a.ProductName ?? "").ContainsPlus(SearchText, StringComparison.OrdinalIgnoreCase) ||
               (a.Remark ?? "").ContainsPlus(SearchText, StringComparison.OrdinalIgnoreCase)||
               (a.PRemark ?? "").ContainsPlus(SearchText, StringComparison.OrdinalIgnoreCase)||
               (a.ProductName2 ?? "").ContainsPlus(SearchText, StringComparison.OrdinalIgnoreCase)));
            }

            // The category filter narrows the search result, so both conditions must hold.
            if (categoryID.HasValue) { query = query.Where(a => a.CategoryID == categoryID); }

           return query.ToList();
        }

        /// <summary>
        /// Uses the same in-memory pattern for order rows, but matches name, remark and action
        /// only, not the code. A blank search returns the input list itself.
        /// </summary>
        public List<ResOrdersDto> OrdersDtoSearch(List<ResOrdersDto> items, string SearchText = null)
        {
            if (string.IsNullOrWhiteSpace(SearchText)) { return items; }

            List<ResOrdersDto> items2 = new List<ResOrdersDto>();
            items2.AddRange(items);

                return items2
           .Where(a =>
               (a.ProductName ?? "").ContainsPlus(SearchText, StringComparison.OrdinalIgnoreCase) ||
               (a.Remark ?? "").ContainsPlus(SearchText, StringComparison.OrdinalIgnoreCase) ||
               (a.Action ?? "").ContainsPlus(SearchText, StringComparison.OrdinalIgnoreCase)).ToList();

        }

        /// <summary>
        /// Every detail row of the order with this code and the old remark (RemarkCache) gets the
        /// new remark. All rows merged into one grouped line by RefreshOrderDetalis therefore
        /// change together, whatever their Action. The returned object carries the new remark in
        /// its Action field.
        /// </summary>
        public orderdetailsDto UpdateRemark(int OrderID, ResOrdersDto newAddOrderQty)
        {
            fsql.Update<ResOrderDetails>().Set(a => a.Remark, newAddOrderQty.Remark).Where(a => a.OrderID == OrderID && a.UserCode == newAddOrderQty.UserCode && a.Remark == newAddOrderQty.RemarkCache).ExecuteAffrows();
            return new orderdetailsDto() { Action = newAddOrderQty.Remark };
        }

        /// <summary>
        /// Reads the order from ResAppOrders when AppOrder is set and from ResOrders otherwise. A
        /// non-blank ShipCustomerID is matched against customer Phone; otherwise the order's
        /// CustomerID is used, and the first match is returned.
        /// </summary>
        public ResCustomersLite GetCustomerInfo(int orderID, bool AppOrder = false)
        {
            var id = AppOrder ? fsql.Select<ResAppOrders>().Where(a => a.OrderID == orderID).ToList(a => new { a.ShipCustomerID, a.CustomerID }).FirstOrDefault()
                : fsql.Select<ResOrders>().Where(a => a.OrderID == orderID).ToList(a => new { a.ShipCustomerID, a.CustomerID }).FirstOrDefault();
            return fsql.Select<ResCustomersLite>()
                            .WhereIf(!string.IsNullOrWhiteSpace(id.ShipCustomerID), a => a.Phone == id.ShipCustomerID)
                            .WhereIf(string.IsNullOrWhiteSpace(id.ShipCustomerID), a => a.CustomerID == id.CustomerID)
                            .ToOne();
        }
    }


}
