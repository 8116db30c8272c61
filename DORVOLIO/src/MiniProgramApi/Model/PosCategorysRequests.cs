/*
 * Nested response shapes for a two-level category list: PosRootCategorys carries code, message and
 * a list of RootCategorys, each naming a top-level CategoryName2 and holding its Categorys in
 * Childs.
 */
using DalsaVex;
using System.Collections.Generic;

namespace MiniProgramApi.Model
{
    public class PosCategorysRequests
    {
        /// <summary>
        /// 二级分类返回Model
        /// </summary>
        public class PosRootCategorys
        {
            /// <summary>
            /// Property names serialize as written, lowercase included, since no JSON naming
            /// attributes are applied.
            /// </summary>
            public List<RootCategorys> data { get; set; }
            public int code { get; set; }
            public string message { get; set; }
        }

        /// <summary>
        /// 一级分类返回Model
        /// </summary>
        public class RootCategorys
        {
            public int ID { get; set; }
            public string CategoryName2 { get; set; }
            public List<Categorys> Childs { get; set; }
        }

        /// <summary>
        /// 二级分类Model
        /// </summary>
        public class Categorys
        {
            public int CategoryID { get; set; }
            public string CategoryName { get; set; }
            public string Image { get; set; }
        }
    }
}
