/*
 * Holds the advanced permission switches as a tree of boolean flags grouped by business area, with
 * AdvancedPermissions holding one instance of each group. Every group is created when the root is
 * constructed, so a new object has no null groups and every flag starts false.
 * DisableSyncStructure stops FreeSql from creating or altering a table for the root type. Config
 * stores it in one column through JsonMap.
 */
using FreeSql.DataAnnotations;
using System.ComponentModel;

namespace DORVOLIO.Models.Entity
{
    /// <summary>
    /// 高级权限-所有权限（数据库存储版）
    /// </summary>
    [Table(DisableSyncStructure = true)]
    public class AdvancedPermissions
    {
        /// <summary>
        /// Initialising each group here means callers can read a path such as 商品.成本价只读 without a
        /// null check.
        /// </summary>
        public 商品权限 商品 { get; set; } = new 商品权限();
        public 进货权限 进货 { get; set; } = new 进货权限();
        public 销售权限 销售 { get; set; } = new 销售权限();
        public 客户权限 客户 { get; set; } = new 客户权限();
        public 供应商权限 供应商 { get; set; } = new 供应商权限();
        public 报表权限 报表 { get; set; } = new 报表权限();
        public 管理权限 管理 { get; set; } = new 管理权限();
    }

    #region 权限2

    /// <summary>
    /// 商品管理权限
    /// </summary>
    public class 商品权限
    {
        [DisplayName("成本价只读")]
        public bool 成本价只读 { get; set; }

        /// <summary>
        /// The display label lists exactly which fields this flag covers, while the property name
        /// stays short.
        /// </summary>
        [DisplayName("只能编辑编号,条码,品名,进价,价格1")]
        public bool 编辑基础信息 { get; set; }

        [DisplayName("批量设置")]
        public bool 批量设置 { get; set; }
    }

    /// <summary>
    /// 进货
    /// </summary>
    public class 进货权限
    {
        [DisplayName("编辑进货单")]
        public bool 编辑进货单 { get; set; }

        [DisplayName("商品批量设置")]
        public bool 商品批量设置 { get; set; }
    }

    /// <summary>
    /// 销售
    /// </summary>
    public class 销售权限
    {
        /// <summary>
        /// The label is the readable form of the property name, and it keeps the comma that an
        /// identifier cannot hold.
        /// </summary>
        [DisplayName("正式发票,仅可以改发票客户名称")]
        public bool 正式发票仅可以改发票客户名称 { get; set; }

        [DisplayName("更新资料")]
        public bool 更新资料 { get; set; }
    }

    /// <summary>
    /// 管理
    /// </summary>
    public class 管理权限
    {
        [DisplayName("调整中心")]
        public bool 调整中心 { get; set; }
    }

    /// <summary>
    /// 客户管理
    /// </summary>
    public class 客户权限
    {
    }

    /// <summary>
    /// 供应商管理权限
    /// </summary>
    public class 供应商权限
    {
    }

    /// <summary>
    /// 报表
    /// </summary>
    public class 报表权限
    {

    }

    #endregion
}
