using System.Collections.Generic;
using System.Linq;
using DORVOLIO.Models.Restaurant;

namespace DORVOLIO.Restaurant
{
    public partial class Rservice
    {
        /// <summary>The categories in the order of LoadCategories, each with the quantity of its dishes in the order.</summary>
        public List<ResCategoriesOrders> LoadCategoriesOrders(int orderID)
        {
            var quantities = fsql.Select<ResOrderDetails>().Where(a => a.OrderID == orderID).Include(a => a.ProductsLite).ToList()
                .GroupBy(a => a.ProductsLite?.CategoryID ?? 0).ToDictionary(g => g.Key, g => (int)g.Sum(a => a.Quantity ?? 0));
            return LoadCategories().Select(c => new ResCategoriesOrders
            {
                CategoryID = c.CategoryID,
                CategoryName = c.CategoryName,
                PrintGroup = c.PrintGroup,
                Quantity = quantities.TryGetValue(c.CategoryID, out var q) ? q : 0,
            }).ToList();
        }

        /// <summary>The order's total by print group of its dishes' categories: a line "group: total" each, by group.</summary>
        public string RefreshPrintGroup(int orderID)
        {
            var printGroups = fsql.Select<ResCategories>().ToList().ToDictionary(c => c.CategoryID, c => c.PrintGroup ?? 0);
            var lines = fsql.Select<ResOrderDetails>().Where(a => a.OrderID == orderID).Include(a => a.ProductsLite).ToList();
            return string.Join(System.Environment.NewLine, lines
                .GroupBy(a => printGroups.TryGetValue(a.ProductsLite?.CategoryID ?? 0, out var g) ? g : 0)
                .OrderBy(g => g.Key)
                .Select(g => $"{g.Key}: {g.Sum(a => a.Total):N2}"));
        }
    }
}
