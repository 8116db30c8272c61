/*
 * Two JSON-bound product extras. ProductsJson keeps its quantity and attribute fields as strings,
 * and ProductsJson2 keeps seven numbered discount tiers plus size, weight and a photo string.
 */
using Newtonsoft.Json;

namespace DORVOLIO.Models
{
    public class ProductsJson
    {
        public string MU { get; set; }
        public string preQty { get; set; }
        public string Pcolor { get; set; }
        public string Psize { get; set; }

        public string preOrderQty { get; set; }
        /// <summary>
        /// Null input serializes a new instance, whose string properties are written as null.
        /// </summary>
        public static string ToString(object fJsons)
        {
            return JsonConvert.SerializeObject(fJsons ?? new ProductsJson());
        }
    }
    public class ProductsJson2
    {
        public bool DiscountRatioOn { get; set; } = false;
        /// <summary>
        /// 数量折扣2，数量，金额
        /// </summary>
        public decimal DiscountRatio2 { get; set; } = 0; public decimal DiscountRatio3 { get; set; } = 0; public decimal DiscountRatio4 { get; set; } = 0; public decimal DiscountRatio5 { get; set; } = 0; public decimal DiscountRatio6 { get; set; } = 0; public decimal DiscountRatio7 { get; set; } = 0; public decimal DiscountRatio8 { get; set; } = 0;
        /// <summary>
        /// Each DiscountRatioPriceN pairs with DiscountRatioN by its number, 2 to 8; nothing here
        /// reads DiscountRatioOn to switch them on or off.
        /// </summary>
        public decimal DiscountRatioPrice2 { get; set; } = 0; public decimal DiscountRatioPrice3 { get; set; } = 0; public decimal DiscountRatioPrice4 { get; set; } = 0; public decimal DiscountRatioPrice5 { get; set; } = 0; public decimal DiscountRatioPrice6 { get; set; } = 0; public decimal DiscountRatioPrice7 { get; set; } = 0; public decimal DiscountRatioPrice8 { get; set; } = 0;


        public decimal Size { get; set; } = 0;
        public decimal Weight { get; set; } = 0;
        public string Photo { get; set; }
    }

}
