/*
 * Registers a FreeSql type handler that stores ProductsJson as a JSON string column and rebuilds
 * it from that string on read.
 */
using FreeSql.Internal.Model;
using FreeSql.Internal.Model.Interface;
using static FreeSql.Internal.Utils;
using Newtonsoft.Json;

namespace DORVOLIO.Models
{
    public class TypeHandlerExtension
    {
        /// <summary>
        /// TryAdd leaves any earlier registration for ProductsJson in place; call this before
        /// FreeSql reads or writes such columns.
        /// </summary>
        public static void AddTypeHandler()
        {
            TypeHandlers.TryAdd(typeof(ProductsJson), new Models.TypeHandlerExtension.String_ProductsJson());
        }
        class String_ProductsJson : TypeHandler<ProductsJson>
        {
            public override object Serialize(ProductsJson value)
            {
                return JsonConvert.SerializeObject(value);
            }
            /// <summary>
            /// The column value must be a string; any other type fails the cast with an exception.
            /// </summary>
            public override ProductsJson Deserialize(object value)
            {
                return JsonConvert.DeserializeObject<ProductsJson>((string)value);
            }
        }
        class String_CategoriesFjson : TypeHandler<CategoriesFjson>
        {
            public override object Serialize(CategoriesFjson value)
            {
                return JsonConvert.SerializeObject(value);
            }
            public override CategoriesFjson Deserialize(object value)
            {
                return JsonConvert.DeserializeObject<CategoriesFjson>((string)value);
            }
        }
    }
}
