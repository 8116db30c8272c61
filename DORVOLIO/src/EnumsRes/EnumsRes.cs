using System.ComponentModel;

namespace DORVOLIO.EnumsRes
{
    /// <summary>
    /// What a print job is. The name is also the Action text of an order line ([Order Details].Action),
    /// and the [Description] is the title printed on the ticket.
    /// </summary>
    public enum PrintType
    {
        [Description("小票")] ticket,
        [Description("重打")] Reprint,
        [Description("厨打")] sendcook,
        [Description("外卖")] Delivery,
        [Description("结账")] 结账,
        [Description("结账")] 结账Ticket,
        [Description("厨打")] 厨打,
        [Description("打印")] 打印,
        [Description("打单")] 打单,
        [Description("厨房")] Cook,
        [Description("厨房II")] Cook2,
        [Description("吧台")] Bar,
        [Description("接单")] 接单,
        [Description("发票")] 发票打印,
        [Description("厨房菜单")] 厨房菜单,
        [Description("厨房单2单")] 厨房单2单,
        [Description("厨房菜单2")] 厨房菜单2,
        [Description("吧台菜单")] 吧台菜单,
        [Description("厨房吧台菜单2")] 厨房吧台菜单2,
        [Description("日报表")] 日报表,
        [Description("IOS日报表")] IOS日报表,
        [Description("APP日报表")] APP日报表,
        [Description("历史打印")] 历史打印,
        [Description("自动线上完成")] 自动线上完成,
        [Description("商品标签")] 商品标签,
        [Description("自动页结账")] 自动页结账,
        [Description("APP打印")] APP打印,
    }

    /// <summary>Functions of the buttons: a button's Tag is "function[:argument...]".</summary>
    public enum BtnFunction
    {
        MenuEditSerch, flpDesk, OrderDiscount, OrderDiscountOK, OrderDiscountPercentOK, refreshOrder, ChangeDesk,
        ChangeInvoiceNo, Pers, PersOK, Back2Desk, HideToolsBar, flpCategory, flpOrdersMenuSerch, ConfigSerch, flpOrders,
        btnAddmenu, btnMinusmenu, btnPopupOrderRemark, btnPopupOrderRemarkMonitor1, btnPopupOrderRemarkMonitor2,
        CleanOrder, CancelDesk, CategoryEditSelect, CategoryAdd, CategoryDel, MenuAdd, MenuDel, DeskSerch,
        CusGroupSelect, CusGroupNameAdd, CustomerAdd, CustomerDel, CustomerSerch, ReportDaySelect, Excel, printTicket,
        RePrint, ModifyInvoiceDates, printTicketTaskList, btnTscLabel, preTicket, Cajon, selectDay, flpPay, btnInvoice,
        btnInvoice2, btnSplitTicket, sql,
    }

    /// <summary>How a payment screen was opened; 0 (默认) is a plain payment.</summary>
    public enum PayModes
    {
        默认 = 0,
        结账,
        修改订单_结账,
        打印预览,
    }

    public enum PayMode
    {
        现金,
    }

    /// <summary>SQL jobs that a "sql:name" button runs.</summary>
    public enum ExecSQLs
    {
        结账,
    }

    /// <summary>configWeb.KeyType: how the value is edited (1 number, 2 check box, 0 text).</summary>
    public enum KeyType
    {
        String = 0,
        Number = 1,
        Boolean = 2,
    }

    /// <summary>configWeb.KeyType as a value format.</summary>
    public enum ValueFormatType
    {
        数字 = 1,
    }

    /// <summary>The sales ranking reports.</summary>
    public enum ReportType
    {
        销售排行榜,
        销售排行按类别,
        类别销售排行,
    }

    /// <summary>TaskList.Format, the kind of a queued print job; stored as its number.</summary>
    public enum 打印队列格式
    {
        无 = 0,
        orderPrint,
        打印测试,
    }
}

namespace DORVOLIO
{
    public static class EnumsTools
    {
        /// <summary>The [Description] text of an enum value; throws when the value has none.</summary>
        public static string DescriptionAttr(System.Enum value)
        {
            var field = value.GetType().GetField(value.ToString());
            var attr = (DescriptionAttribute)System.Attribute.GetCustomAttribute(field, typeof(DescriptionAttribute));
            return attr.Description;
        }

        /// <summary>A print type by name; the print buttons' tags name three by other words: "auto" (btnPrn),
        /// "" (btnPrnForce, the bill alone) and "DayReport" (btnReportPrint).</summary>
        public static EnumsRes.PrintType ToPrintTypeEnum(string name) =>
            name == "auto" ? EnumsRes.PrintType.自动页结账 : name == "" ? EnumsRes.PrintType.接单 : name == "DayReport" ? EnumsRes.PrintType.日报表 :
            (EnumsRes.PrintType)System.Enum.Parse(typeof(EnumsRes.PrintType), name, true);

        public static EnumsRes.BtnFunction ToBtnEnum(string name) =>
            (EnumsRes.BtnFunction)System.Enum.Parse(typeof(EnumsRes.BtnFunction), name);
    }
}
