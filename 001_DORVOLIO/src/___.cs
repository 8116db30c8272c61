using DORVOLIO.Models.Restaurant;
using System;
using System.Collections.Generic;
using System.Reflection;

namespace DORVOLIO
{
    /// <summary>
    /// 设置属性
    /// </summary>
    public class 设置类
    {
        /// <summary>
        /// 功能名称，如：AutoSyncMenu
        /// </summary>
        public String Name { get; set; }
        /// <summary>
        /// 功能名称
        /// </summary>
        public String DisplayName { get; set; }
        /// <summary>
        /// 属于什么分组
        /// </summary>
        public 设置分组 设置分组 { get; set; }
        /// <summary>
        /// 控件类型
        /// </summary>
        public 控件 控件 { get; set; }
        /// <summary>
        /// 控制在什么平台显示
        /// </summary>
        public 平台 平台 { get; set; }
    }


    /// <summary>
    /// Helpers that read option markers from a model's properties through reflection.
    /// </summary>
    public static class AttributeExtensions
    {
        /// <summary>
        /// Walks the public properties of TModel and keeps going only past those carrying the 特性
        /// marker; columns is not read or filled here.
        /// </summary>
        public static void GetProperties<TModel>(List<GlobalSettings> columns)
        {
            int columnsLength = 50;
            List<string> executedMethods = new List<string>(columnsLength);
           


            var engineType = typeof(TModel);
            // Only public properties are returned, so non-public ones are never checked for the
            // marker.
            var properties = engineType.GetProperties();
            foreach (PropertyInfo propertyInfo in properties)
            {
                特性 属性特性 = propertyInfo.GetCustomAttribute<特性>();
                // A property without the marker is not an option and is skipped.
                if (属性特性 == null)
                {
                    continue;
                }
                
                
            }
        }
    }

}
