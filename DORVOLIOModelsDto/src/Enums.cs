/*
 * Defines the enumerations shared by the DTO namespace: a log category with Description labels, a
 * scheduled check selector, a tax calculation mode, an attached-document type and a token login
 * type. They hold no logic, so their numeric values are what count wherever they are stored or
 * compared as integers.
 */
using System.ComponentModel;
using System.Data.Common;

namespace DORVOLIO.Models.Dto
{
    /// <summary>
    /// 记录类型枚举。
    /// </summary>
    /// <remarks>
    /// 描述应用程序中可能出现的不同类型日志。
    /// </remarks>
    public enum LogType
    {
        /// <summary>
        /// 未知类型日志。
        /// </summary>
        [Description("未知")]
        Unknown = -1,

        /// <summary>
        /// Web应用程序相关日志。
        /// </summary>
        [Description("网站")]
        Web = 0,

        /// <summary>
        /// 数据库操作相关日志。
        /// </summary>
        [Description("数据库")]
        DataBase = 1,

        /// <summary>
        /// API接口请求相关日志。
        /// </summary>
        [Description("Api接口")]
        ApiRequest = 2,

        /// <summary>
        /// 中间件处理相关日志。
        /// </summary>
        [Description("中间件")]
        Middleware = 3,

        /// <summary>
        /// 数据或系统状态同步相关日志。
        /// </summary>
        [Description("同步")]
        Sync = 4,

        /// <summary>
        /// 缓存相关日志。
        /// 用于缓存系统，如记忆哈希密码等
        /// </summary>
        [Description("缓存")]
        Cache = 5,
        /// <summary>
        /// 对象关系映射（ORM）相关日志。
        /// </summary>
        [Description("ORM")]
        ORM = 6,

        /// <summary>
        /// FileSystem has only its Description label; its value, 7, keeps the explicit run from
        /// Unknown (-1) to WMS (9) unbroken.
        /// </summary>
        [Description("文件系统")]
        FileSystem = 7,

        /// <summary>
        /// 客户端相关日志。
        /// 例如，客户端数据或回调执行情况。
        /// </summary>
        [Description("客户")]
        Client = 8,
        /// <summary>
        /// 订单内容提取相关日志。
        /// </summary>
        [Description("配货")]
        WMS = 9,
        /// <summary>
        /// The members from here on carry no Description attribute and are numbered implicitly
        /// after WMS: PhpFake is 10, PersonalToolKit 11, and so on up to APP1 at 18.
        /// </summary>
        PhpFake,
        PersonalToolKit,
        SimpleTPV,
        Php3330,
        POS,
        POSBlazor,
        RES,
        RESBlazor,

        APP1
    }

    /// <summary>
    /// 要执行的定时计划
    /// </summary>
    public enum CheckType
    {
        /// <summary>
        /// The members are numbered implicitly from None at 0 to Mounth at 7, so inserting one in
        /// the middle shifts every later value.
        /// </summary>
        None,
        detach,
        Product,
        topsales,
        OrderByEmployee,
        OrderFillByCAJA,
        Day,
        Mounth,
    }
}


namespace DORVOLIO.Models.Dto
{

    /// <summary>
    /// 计税方式
    /// </summary>
    public enum 计税方式_销售经营历程
    {
        /// <summary>
        /// In the two-digit codes the tens digit gives the base mode (1 is 不含税, 2 is 含税) and the
        /// units digit gives the surcharge variant, so 21 is 含税 with 有附加税; 212 and 213 fall outside
        /// that pattern.
        /// </summary>
        不计算 = 0,

        不含税 = 1,

        含税 = 2,

        海岛税 = 3,
        出口税 = 4,


        不含税_有附加税 = 11,

        不含税_附加税包含 = 12,


        含税_有附加税 = 21,

        含税_附加税包含 = 22,

        含税__附加税包含 = 212,

        未定义1 = 213
    }

    /// <summary>
    /// 应用于PurchaseShippingsp.GenType 用于产生附加单据原件类型
    /// </summary>
    public enum 附加单据类型
    {
        /// <summary>
        /// 清关单 follows 采购单 implicitly as 3, and the next members run on to POS注销单据 at 8. Inserting
        /// another member among them would give it the same value as 其他 (9).
        /// </summary>
        无 = 0,
        运输单 = 1,
        采购单 = 2,
        清关单,
        路单,
        发票,
        退单,
        作废,
        POS注销单据,

        其他 = 9,
        已处理 = 10,


    }
}



namespace DORVOLIO.Models.Dto
{
    /// <summary>
    /// The members are numbered implicitly from 0 to 远程管理 at 12, and Tokens.Type defaults to
    /// 登录POS_管理员 (1), so reordering changes what existing values mean.
    /// </summary>
    public enum EnumsTokenType
    {
        登录POS = 0,
        登录POS_管理员,
        登录后台,
        登录后台_超级管理员,
        登录后台_管理员,
        登录后台_操作员,
        登录后台_财务,
        登录后台_客服,
        登录后台_技术,
        登录后台_仓库,
        登录后台_配送,

        远程查账,
        远程管理

    }


}
