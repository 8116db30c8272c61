/*
 * Response and cart shapes for a product menu: RootProducts wraps code, message and
 * RootResAppProducts, whose goods list groups ResAppProduct items under ResAppCategorys. The inner
 * classes use opt-in JSON, so only members marked [JsonProperty] serialize, and every member shown
 * in them is marked. The FreeSql Column attributes take effect only when a class is used as a
 * FreeSql entity.
 */
using DalsaVex;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using System.Collections.Generic;

namespace MiniProgramApi.Model
{
    public class ResProductsRequests
    {
        /// <summary>
        /// 总Model集合返回
        /// </summary>
        public class RootProducts
        {
            public RootResAppProducts data { get; set; }
            public int code { get; set; }
            public string message { get; set; }
        }

        [JsonObject(MemberSerialization.OptIn)]
        public class RootResAppProducts
        {
            [JsonProperty] public List<ResAppCategorys> goods { set; get; }
        }

        [JsonObject(MemberSerialization.OptIn)]
        public class ResAppCategorys
        {
            [JsonProperty] public string name { set; get; }
            [JsonProperty] public int type { set; get; }

            [JsonProperty] public int ptype { set; get; }

            [JsonProperty] public List<ResAppProduct> foods { set; get; }
        }

        /// <summary>
        /// UserCode and timestamp start as empty strings, so they serialize as "" rather than null;
        /// qty and type are marked IsIgnore, so FreeSql maps no column for them while JSON still
        /// carries them.
        /// </summary>
        [JsonObject(MemberSerialization.OptIn)]
        public class ResAppProduct
        {
            /// <summary>
            /// 提取码
            /// </summary>
            [JsonProperty, Column(StringLength = 128)]
            public string UserCode { set; get; } = string.Empty;

            /// <summary>
            /// 数量
            /// </summary>
            [JsonProperty, Column(IsIgnore = true)]
            public int qty { get; set; }

            /// <summary>
            /// Marked identity, so when this class is a FreeSql entity the database assigns
            /// ProductID and inserts leave it out.
            /// </summary>
            [JsonProperty, Column(IsIdentity = true)]
            public int ProductID { set; get; }
            [JsonProperty] public string name { set; get; }
            /// <summary>
            /// price and oldPrice are decimal, so money values keep exact decimal digits instead of
            /// binary floating-point rounding.
            /// </summary>
            [JsonProperty] public decimal price { set; get; }
            [JsonProperty] public decimal oldPrice { set; get; }
            [JsonProperty] public string description { set; get; }
            [JsonProperty] public int sellCount { set; get; }
            [JsonProperty] public int rating { get; set; }
            [JsonProperty] public string info { get; set; }
            [JsonProperty] public string icon { get; set; }
            [JsonProperty] public string image { get; set; }


            /// <summary>
            /// 时间戳
            /// </summary>
            [JsonProperty, Column(StringLength = 128)]
            public string timestamp { set; get; } = string.Empty;

            [JsonProperty, Column(IsIgnore = true)]
            public string type { set; get; }


        }

        /// <summary>
        /// Cart repeats UserCode, qty and price from ResAppProduct with the same defaults and
        /// column settings, but carries no name or product ID.
        /// </summary>
        [JsonObject(MemberSerialization.OptIn)]
        public class Cart
        {
            /// <summary>
            /// 提取码
            /// </summary>
            [JsonProperty, Column(StringLength = 128)]
            public string UserCode { set; get; } = string.Empty;
            
            /// <summary>
            /// 数量
            /// </summary>
            [JsonProperty, Column(IsIgnore = true)]
            public int qty { get; set; }
            
            [JsonProperty] public decimal price { set; get; }
        }
    }
}
