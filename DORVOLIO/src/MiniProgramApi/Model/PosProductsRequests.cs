/*
 * Paged product response: PosRootProducts wraps code, message and a Datas page whose prods list
 * holds ProductsDto items.
 */
using DORVOLIO.Models.Dto;
using DalsaVex;
using System.Collections.Generic;

namespace MiniProgramApi.Model
{
    public class PosProductsRequests
    {
        /// <summary>
        /// 总Model集合返回
        /// </summary>
        public class PosRootProducts
        {
            public Datas data { get; set; }
            public int code { get; set; }
            public string message { get; set; }
        }

        public class Datas
        {
            /// <summary>
            /// These paging numbers are plain values; nothing here keeps pagecount consistent with
            /// count and pagesize.
            /// </summary>
            public int pagesize { get; set; }
            public int pagenumber { get; set; }
            public int pagecount { get; set; }
            public int count { get; set; }
            public List<ProductsDto> prods { get; set; }
        }
    }
}
