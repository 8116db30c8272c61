using System;
using System.Collections.Generic;
using System.ComponentModel;

namespace DORVOLIO
{
    /// <summary>
    /// Put on a property at most once and not inherited by overrides, so each settings property
    /// carries one group, platform and set of labels.
    /// </summary>
    [AttributeUsage(AttributeTargets.Property, AllowMultiple = false, Inherited = false)]
    public class 特性 : Attribute
    {
        /// <summary>
        /// 设置值分组
        /// </summary>
        public Enums.设置分组 分组 { get; set; }
        /// <summary>
        /// 所属平台
        /// </summary>
        public Enums.平台 平台 { get; set; }
        /// <summary>
        /// 是否加密
        /// </summary>
        public bool 加密 { get; set; }
        /// <summary>
        ///  字段说明（西文）
        /// </summary>
        public string TextES { get; set; }
        /// <summary>
        ///  字段说明（中文）
        /// </summary>
        public string TextCN { get; set; }
        /// <summary>
        ///  字段说明（英文）
        /// </summary>
        public string TextEN { get; set; }
        /// <summary>
        /// 最大长度
        /// </summary>
        public int MaxLength { get; set; }
    }

    /// <summary>
    /// 设置类 用于PC端
    /// </summary>
    public class 设置类
    {
        /// <summary>
        /// 名称
        /// </summary>
        public string Name { get; set; }
        /// <summary>
        /// 显示名称
        /// </summary>
        public string DisplayName { get; set; }
        /// <summary>
        /// 分组
        /// </summary>
        public Enums.设置分组 设置分组 { get; set; }
        /// <summary>
        /// 输入控件类型
        /// </summary>
        public Enums.控件 控件 { get; set; }
        /// <summary>
        /// 平台
        /// </summary>
        public Enums.平台 平台 { get; set; }
        /// <summary>
        /// 最大长度
        /// </summary>
        public int MaxLength { get; set; }
        /// <summary>
        /// 子项
        /// </summary>
        public List<设置类> Sub设置 { get; set; }

        /// <summary>
        /// Sort position among settings; unlike the other members it has no description comment.
        /// </summary>
        public int Order { get; set; }
    }

    /// <summary>
    /// 模型特性（设置、表单等）
    /// </summary>
    [AttributeUsage(AttributeTargets.Property, AllowMultiple = false, Inherited = false)]
    public class 特性2 : Attribute
    {
        #region 特性
        /// <summary>
        /// 子类内容
        /// </summary>
        public bool 子类 { get; set; }
        /// <summary>
        /// 说明性文字
        /// </summary>
        public bool 说明性文字 { get; set; }
        /// <summary>
        /// 排序
        /// </summary>
        public int Order { get; set; }
        #endregion
    }
}
