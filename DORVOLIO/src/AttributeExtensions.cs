/*
 * Uses reflection to walk the public properties of TModel and fetch the 特性 attribute from each
 * one, skipping any property that lacks it.
 */
using DORVOLIO.Models.Restaurant;
using System;
using System.Collections.Generic;
using System.Reflection;

namespace DORVOLIO
{
    public static class AttributeExtensions
    {
        public static void GetProperties<TModel>(List<GlobalSettings> columns)
        {
            int columnsLength = 50;
            List<string> executedMethods = new List<string>(columnsLength);
           


            var engineType = typeof(TModel);
            var properties = engineType.GetProperties();
            foreach (PropertyInfo propertyInfo in properties)
            {
                // GetCustomAttribute returns null when the attribute is absent and throws
                // AmbiguousMatchException if it is applied more than once.
                特性 属性特性 = propertyInfo.GetCustomAttribute<特性>();
                if (属性特性 == null)
                {
                    continue;
                }
                
                
            }
        }
    }

}
