/*
 * Holds one shared set of settings and working state for the restaurant cashier program: folder
 * paths, database server, printer names, button colours, the menu filter, report and admin flags,
 * and a database connection. Callers reach this state through Create, which builds one instance on
 * first use and returns that same object afterwards. The connection string is built from
 * serveraddr the first time it is read and then cached.
 */
using System;
using System.Data.SqlClient;
using System.Diagnostics;
using System.IO;
using DORVOLIO.Restaurant;

namespace DORVOLIO.Models.Restaurant
{
    public class GlobalValues
    {
        private static GlobalValues instance;

        /// <summary>
        /// CallerMemberName fills propertyName with the calling member's name; it appears only in
        /// the debug line written when the instance is first built.
        /// </summary>
        public static GlobalValues Create([System.Runtime.CompilerServices.CallerMemberName] string propertyName = "")
        {
            if (instance == null)
            {
                Debug.WriteLine(DateTime.Now.ToLongTimeString() + "-----  [" + propertyName + "]  单例实例化  ----  ");
                instance = new GlobalValues();
            }

            return instance;
        }


        /// <summary>
        /// 餐厅收银台程序路径
        /// </summary>
        public string AppPath { get; set; } = AppDomain.CurrentDomain.BaseDirectory;

        /// <summary>
        /// 餐厅桌位图片路径
        /// </summary>
        public string AppPhotoPath { get; set; } = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Photo") + Path.DirectorySeparatorChar;

        /// <summary>
        /// This is read only when ConnectionString is first built, so a change made after that has
        /// no effect unless ConnectionString is reset to null.
        /// </summary>
        public string serveraddr { get; set; } = "pos.example";

        public string dbname { get; set; } = "res_data";

        /// <summary>
        /// Cache behind ConnectionString; null means the next read rebuilds it.
        /// </summary>
        string connectionString = null;

        public string Global_LastOrderID { get; set; } = "";

        public string Global_RePrintOrderID { get; set; } = "";

        public string Global_OrderID_SplitTicket { get; set; } = "";

        /// <summary>
        ///     编辑界面  打印机
        /// </summary>
        public string CFG_Printer { get; set; }
        public string CFG_PrinterCook { get; set; }
        public string CFG_PrinterCookII { get; set; }
        public string CFG_PrinterBar { get; set; }
        public string CFG_PrinterInvoice { get; set; }


        /// <summary>
        /// Colours are stored as hex strings in the form "#RRGGBB".
        /// </summary>
        public string colorBtn { get; set; } = "#FFFFFF";

        public string colorBtnBagth { get; set; } = "#FA6B45";

        /// <summary>
        ///     菜单显示类型  菜品 / 套餐
        /// </summary>
        public string selectCusGroup { get; set; } = " where CusGroup = 1 ";

        public bool IsSelectCusGroup2 { get; set; } = false;
        public string DeskSearch { get; set; } = "";
        int? editCusGroup = null;

        public int? EditCusGroup
        {
            get => editCusGroup;
            set => editCusGroup = value;
        }

        /// <summary>
        ///     切换菜单分类模式.一次刷新
        /// </summary>
        public bool flagForceRefreshProducts { get; set; } = false;

        public bool isOrderListOnlyApp { get; set; } = false;
        public bool isReportHistory { get; set; } = false; // 报表  /  账单历史
        public bool isReportMounth { get; set; } = false; // 报表  /  当月
        public bool isReportHistoryByDay { get; set; } = false;
        public bool isAppVer { get; set; } = false;       // 是否是移动端
        public string AdminPW { get; set; } = "";             // 管理员密码
        public bool isAdmin { get; set; } = false;            // 管理员
        public bool isReportBusy { get; set; } = false;   // 报告表繁忙

        public int ToolsbarWidth { get; set; }
        /// <summary>
        /// Defaults to 1, meaning no scaling.
        /// </summary>
        public double dpirate { get; set; } = 1;
        public SqlConnection ConPublic { get; set; }
        /// <summary>
        /// The getter builds and stores the string only while the cache is null. For example, with
        /// serveraddr "X" it yields Data Source=X\sqlexpress,1200, catalog res_data, and a 5-second
        /// connect timeout.
        /// </summary>
        public string ConnectionString { get => connectionString = connectionString ?? "Data Source="+serveraddr+"\\sqlexpress,1200;Initial Catalog=res_data;Persist Security Info=True;User ID=sa;Password="+Rservice.PP2011+";Connect Timeout=5"; set => connectionString = value; }
    }
}
