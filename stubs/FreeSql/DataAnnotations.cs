// Stand-in for FreeSql's FreeSql.DataAnnotations mapping attributes (the FreeSql package is not served here).
// Only the attributes and properties that the project's models set.
using System;

namespace FreeSql.DataAnnotations
{
    [AttributeUsage(AttributeTargets.Class)]
    public class TableAttribute : Attribute
    {
        public string Name { get; set; }
        public bool DisableSyncStructure { get; set; }
    }

    [AttributeUsage(AttributeTargets.Property | AttributeTargets.Field)]
    public class ColumnAttribute : Attribute
    {
        public string Name { get; set; }
        public string DbType { get; set; }
        /// <summary>Length of a string column; -1 or -2 mean the unbounded text type.</summary>
        public int StringLength { get; set; }
        public bool IsNullable { get; set; } = true;
        public bool IsIgnore { get; set; }
        public bool IsIdentity { get; set; }
        public bool IsPrimary { get; set; }
        public short Position { get; set; }
        public string InsertValueSql { get; set; }
        public Type MapType { get; set; }
    }

    /// <summary>Navigation property: on an object the foreign key is on this class, on a list it is on the child.</summary>
    [AttributeUsage(AttributeTargets.Property)]
    public class NavigateAttribute : Attribute
    {
        public NavigateAttribute(string bind) { Bind = bind; }
        public string Bind { get; }
        /// <summary>On a list: the property of this class that the child's key matches, instead of the primary key.</summary>
        public string TempPrimary { get; set; }
    }

    [AttributeUsage(AttributeTargets.Class, AllowMultiple = true)]
    public class IndexAttribute : Attribute
    {
        public IndexAttribute(string name, string fields, bool isUnique) { Name = name; Fields = fields; IsUnique = isUnique; }
        public string Name { get; }
        public string Fields { get; }
        public bool IsUnique { get; }
    }

    /// <summary>The property is stored as JSON text.</summary>
    [AttributeUsage(AttributeTargets.Property)]
    public class JsonMapAttribute : Attribute { }
}
