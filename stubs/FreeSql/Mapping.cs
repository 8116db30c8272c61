// Stand-in for FreeSql's entity mapping: reads the FreeSql.DataAnnotations attributes and hands them to linq2db
// as its own mapping (table, column, key, identity, associations, value converters), and gives the column DDL
// that CodeFirst.SyncStructure writes.
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using System.Reflection;
using FreeSql.DataAnnotations;
using AssociationAttribute = LinqToDB.Mapping.AssociationAttribute;
using MappingAttribute = LinqToDB.Mapping.MappingAttribute;
using MappingSchema = LinqToDB.Mapping.MappingSchema;
using IValueConverter = LinqToDB.Mapping.IValueConverter;
using ValueConverterAttribute = LinqToDB.Mapping.ValueConverterAttribute;
using LinqToDB.Metadata;
using Newtonsoft.Json;
using L = LinqToDB.Mapping;

namespace FreeSql
{
    enum ColKind { Plain, Json, Handler, EnumString }

    sealed class ColInfo
    {
        public PropertyInfo Prop;
        public string Name;
        public ColumnAttribute Attr;
        public ColKind Kind;
        public Type Type => Prop.PropertyType;
    }

    sealed class Mapping : IMetadataReader
    {
        readonly IFreeSql _f;
        readonly ConcurrentDictionary<Type, List<ColInfo>> _cols = new ConcurrentDictionary<Type, List<ColInfo>>();
        public readonly MappingSchema Schema = new MappingSchema();
        static readonly MappingAttribute[] None = new MappingAttribute[0];

        public Mapping(IFreeSql f)
        {
            _f = f;
            Schema.AddMetadataReader(this);
            // Inlined date-times as plain text literals, the way FreeSql writes them.
            Schema.SetValueToSqlConverter(typeof(DateTime), (sb, t, v) =>
                sb.Append('\'').Append(((DateTime)v).ToString("yyyy-MM-dd HH:mm:ss.fff", System.Globalization.CultureInfo.InvariantCulture)).Append('\''));
        }

        public string TableName(Type t) => t.GetCustomAttribute<TableAttribute>()?.Name ?? t.Name;
        /// <summary>
        /// Every database type other than SqlServer gets backtick quoting and, in ColumnDdl, the
        /// MySQL column types and AUTO_INCREMENT. FreeSql instead has its own quoting and CodeFirst
        /// DDL for each provider; PostgreSQL, for example, quotes names with double quotes.
        /// </summary>
        public string Quote(string name) => _f.Type == DataType.SqlServer ? "[" + name + "]" : "`" + name + "`";

        static bool IsScalar(Type t)
        {
            t = Nullable.GetUnderlyingType(t) ?? t;
            return t.IsPrimitive || t.IsEnum || t == typeof(string) || t == typeof(decimal) || t == typeof(DateTime)
                || t == typeof(DateTimeOffset) || t == typeof(TimeSpan) || t == typeof(Guid) || t == typeof(byte[]);
        }

        static bool IsEntityLike(Type t) =>
            t.IsClass && !t.IsGenericType && t != typeof(string) && !t.Name.Contains("<") && !t.Assembly.GlobalAssemblyCache
            && t.Assembly != typeof(Mapping).Assembly && !t.Assembly.FullName.StartsWith("linq2db");

        /// <summary>The mapped columns of a class: settable properties of simple types, [JsonMap] objects and
        /// types with a registered TypeHandler; base class properties first, then by Column.Position.</summary>
        public List<ColInfo> Columns(Type type) => _cols.GetOrAdd(type, t =>
        {
            var list = new List<ColInfo>();
            foreach (var p in t.GetProperties(BindingFlags.Public | BindingFlags.Instance)
                         .Where(p => p.CanRead && p.CanWrite && p.GetIndexParameters().Length == 0 && p.GetSetMethod() != null)
                         .OrderBy(p => Depth(p.DeclaringType)))
            {
                var a = p.GetCustomAttribute<ColumnAttribute>() ?? new ColumnAttribute();
                if (a.IsIgnore || p.GetCustomAttribute<NavigateAttribute>() != null) continue;
                var kind = ColKind.Plain;
                if (p.GetCustomAttribute<JsonMapAttribute>() != null) { if (!_f.JsonMap) continue; kind = ColKind.Json; }
                else if (Internal.Utils.TypeHandlers.ContainsKey(p.PropertyType)) kind = ColKind.Handler;
                else if (!IsScalar(p.PropertyType)) continue;
                else if (a.MapType == typeof(string) && (Nullable.GetUnderlyingType(p.PropertyType) ?? p.PropertyType).IsEnum) kind = ColKind.EnumString;
                list.Add(new ColInfo { Prop = p, Name = a.Name ?? p.Name, Attr = a, Kind = kind });
            }
            if (!list.Any(c => c.Attr.IsPrimary))
            {
                var id = list.FirstOrDefault(c => string.Equals(c.Prop.Name, "id", StringComparison.OrdinalIgnoreCase)) ?? list.FirstOrDefault(c => c.Attr.IsIdentity);
                if (id != null) id.Attr.IsPrimary = true;
            }
            var first = list.Where(c => c.Attr.Position > 0).OrderBy(c => c.Attr.Position);
            var last = list.Where(c => c.Attr.Position < 0).OrderBy(c => c.Attr.Position);
            return first.Concat(list.Where(c => c.Attr.Position == 0)).Concat(last).ToList();
        });

        static int Depth(Type t) { int d = 0; while (t != null) { d++; t = t.BaseType; } return -d; }

        public List<ColInfo> Keys(Type t) => Columns(t).Where(c => c.Attr.IsPrimary).ToList();

        public Expression<Func<T, bool>> KeyEquals<T>(object id)
        {
            var k = Keys(typeof(T)).FirstOrDefault() ?? throw new InvalidOperationException($"{typeof(T).Name} has no primary key");
            var a = Expression.Parameter(typeof(T), "a");
            var ut = Nullable.GetUnderlyingType(k.Type) ?? k.Type;
            var v = Expression.Constant(Convert.ChangeType(id, ut), k.Type);
            return Expression.Lambda<Func<T, bool>>(Expression.Equal(Expression.Property(a, k.Prop), v), a);
        }

        // ---- linq2db metadata ----
        public MappingAttribute[] GetAttributes(Type type)
        {
            if (!IsEntityLike(type) || Columns(type).Count == 0) return None;
            return new MappingAttribute[] { new L.TableAttribute(TableName(type)) { IsColumnAttributeRequired = true } };
        }

        public MappingAttribute[] GetAttributes(Type type, MemberInfo member)
        {
            if (!(member is PropertyInfo p) || !IsEntityLike(type)) return None;
            var c = Columns(type).FirstOrDefault(x => x.Prop.Name == p.Name);
            if (c != null)
            {
                var nullable = !c.Type.IsValueType || Nullable.GetUnderlyingType(c.Type) != null;
                var col = new L.ColumnAttribute(c.Name)
                {
                    IsPrimaryKey = c.Attr.IsPrimary,
                    IsIdentity = c.Attr.IsIdentity,
                    CanBeNull = nullable && c.Attr.IsNullable && !c.Attr.IsPrimary,
                };
                if (c.Attr.StringLength > 0) col.Length = c.Attr.StringLength;
                if (c.Kind == ColKind.Plain) return new MappingAttribute[] { col };
                col.DataType = LinqToDB.DataType.NVarChar;
                var conv = (IValueConverter)typeof(Mapping).GetMethod(c.Kind.ToString() + "Converter", BindingFlags.NonPublic | BindingFlags.Static)
                    .MakeGenericMethod(c.Type).Invoke(null, null);
                return new MappingAttribute[] { col, new ValueConverterAttribute { ValueConverter = conv } };
            }
            var nav = p.GetCustomAttribute<NavigateAttribute>();
            if (nav == null) return None;
            var many = p.PropertyType != typeof(string) && typeof(System.Collections.IEnumerable).IsAssignableFrom(p.PropertyType);
            var other = many ? p.PropertyType.GetGenericArguments().FirstOrDefault() : p.PropertyType;
            if (other == null) return None;
            var key = Keys(many ? type : other).FirstOrDefault();
            if (key == null) return None;   // joined only through an explicit InnerJoin/RightJoin condition
            return new MappingAttribute[]
            {
                new AssociationAttribute
                {
                    ThisKey = many ? nav.TempPrimary ?? key.Prop.Name : nav.Bind,
                    OtherKey = many ? nav.Bind : key.Prop.Name,
                    CanBeNull = true,
                }
            };
        }

        public MemberInfo[] GetDynamicColumns(Type type) => new MemberInfo[0];
        public string GetObjectID() => "FreeSql.Mapping." + GetHashCode();

        static IValueConverter JsonConverter<T>() =>
            new L.ValueConverter<T, string>(v => JsonConvert.SerializeObject(v), s => JsonConvert.DeserializeObject<T>(s), false);
        static IValueConverter HandlerConverter<T>() =>
            new L.ValueConverter<T, string>(v => HandlerOut(typeof(T), v), s => (T)Internal.Utils.TypeHandlers[typeof(T)].Deserialize(s), false);
        static string HandlerOut(Type t, object v) => Internal.Utils.TypeHandlers[t].Serialize(v)?.ToString();
        static IValueConverter EnumStringConverter<T>() =>
            new L.ValueConverter<T, string>(v => v.ToString(), s => (T)Enum.Parse(Nullable.GetUnderlyingType(typeof(T)) ?? typeof(T), s), false);

        // ---- DDL for CodeFirst ----
        public string ColumnDdl(ColInfo c, bool create)
        {
            var ss = _f.Type == DataType.SqlServer;
            var t = Nullable.GetUnderlyingType(c.Type) ?? c.Type;
            var a = c.Attr;
            string db = a.DbType;
            if (db == null)
            {
                if (c.Kind != ColKind.Plain || t == typeof(string))
                {
                    var n = c.Kind == ColKind.Plain || c.Kind == ColKind.EnumString ? a.StringLength : -1;
                    db = n < 0 ? (ss ? "nvarchar(max)" : "longtext") : (ss ? "nvarchar(" : "varchar(") + (n == 0 ? 255 : n) + ")";
                }
                else if (t.IsEnum) db = "int";
                else if (t == typeof(bool)) db = ss ? "bit" : "tinyint(1)";
                else if (t == typeof(byte)) db = ss ? "tinyint" : "tinyint unsigned";
                else if (t == typeof(short)) db = "smallint";
                else if (t == typeof(int)) db = "int";
                else if (t == typeof(long)) db = "bigint";
                else if (t == typeof(decimal)) db = "decimal(10,2)";
                else if (t == typeof(double)) db = ss ? "float" : "double";
                else if (t == typeof(float)) db = ss ? "real" : "float";
                else if (t == typeof(DateTime)) db = "datetime";
                else if (t == typeof(DateTimeOffset)) db = ss ? "datetimeoffset" : "datetime";
                else if (t == typeof(TimeSpan)) db = "time";
                else if (t == typeof(Guid)) db = ss ? "uniqueidentifier" : "char(36)";
                else if (t == typeof(byte[])) db = ss ? "varbinary(max)" : "longblob";
                else db = ss ? "nvarchar(255)" : "varchar(255)";
            }
            var notNull = a.IsPrimary || a.IsIdentity || !a.IsNullable || (c.Type.IsValueType && Nullable.GetUnderlyingType(c.Type) == null && c.Kind == ColKind.Plain);
            var s = Quote(c.Name) + " " + db + (notNull ? " NOT NULL" : " NULL");
            if (a.IsIdentity) s += (ss ? " IDENTITY(1,1)" : " AUTO_INCREMENT") + (create && (a.IsPrimary || !ss) ? " PRIMARY KEY" : "");
            else if (notNull && !create) s += " DEFAULT " + (t == typeof(string) ? "''" : t == typeof(DateTime) ? "'1970-01-01'" : t == typeof(Guid) ? "'00000000-0000-0000-0000-000000000000'" : "0");
            return s;
        }
    }
}
