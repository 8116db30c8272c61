// Stand-in for the FreeSql ORM core (FreeSqlBuilder, IFreeSql, Ado, CodeFirst, Aop, repository, JsonMap and
// SqlServer provider extensions), which no registry here serves. Written from the calls this project makes;
// the SQL is generated, run and materialised by linq2db (see Mapping.cs, Select.cs, Crud.cs).
// The ISelect/IUpdate/... names are classes here: the project only ever uses one implementation of each.
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Data.Common;
using System.Linq;
using System.Linq.Expressions;
using System.Reflection;
using FreeSql.Aop;
using LinqToDB;
using LinqToDB.Data;
using LinqToDB.DataProvider.MySql;
using LinqToDB.DataProvider.SqlServer;
using LinqToDB.Interceptors;
using FreeSql;
using DataType = FreeSql.DataType;

namespace FreeSql
{
    public enum DataType { MySql, SqlServer }

    public class FreeSqlBuilder
    {
        DataType _type; string _conn; Action<DbCommand> _monitor; bool _noParams;

        public FreeSqlBuilder UseConnectionString(DataType dataType, string connectionString, Type providerType = null)
        { _type = dataType; _conn = connectionString; return this; }
        public FreeSqlBuilder UseMonitorCommand(Action<DbCommand> executing, Action<DbCommand, string> executed = null)
        { _monitor = executing; return this; }
        public FreeSqlBuilder UseNoneCommandParameter(bool value) { _noParams = value; return this; }
        public IFreeSql Build() => new IFreeSql(_type, _conn, _monitor, _noParams);
    }

    namespace Aop
    {
        public class CommandBeforeEventArgs : EventArgs
        {
            public CommandBeforeEventArgs(DbCommand command) { Command = command; }
            public DbCommand Command { get; }
        }
    }

    namespace SqlServer { public class SqlServerProvider<TMark> { } }
    // Namespaces the project's files import without using anything from them (a namespace exists only with a type in it).
    namespace Provider { static class Ns { } }
    namespace DatabaseModel { static class Ns { } }
    namespace Extensions.JsonMap { static class Ns { } }
    namespace Internal.CommonProvider { static class Ns { } }
    namespace Internal.Model.Interface
    {
        public interface ITypeHandler
        {
            Type Type { get; }
            object Serialize(object value);
            object Deserialize(object value);
        }
    }
    namespace Internal.Model
    {
        /// <summary>Custom conversion of a property type to and from its database value.</summary>
        public abstract class TypeHandler<T> : Interface.ITypeHandler
        {
            public abstract object Serialize(T value);
            public abstract T Deserialize(object value);
            Type Interface.ITypeHandler.Type => typeof(T);
            object Interface.ITypeHandler.Serialize(object value) => Serialize((T)value);
            object Interface.ITypeHandler.Deserialize(object value) => Deserialize(value);
        }
    }
    namespace Internal
    {
        public static class Utils
        {
            public static ConcurrentDictionary<Type, Model.Interface.ITypeHandler> TypeHandlers { get; } = new ConcurrentDictionary<Type, Model.Interface.ITypeHandler>();
        }
        public static class GlobalFilter { }
    }

    public class IAop
    {
        public event EventHandler<CommandBeforeEventArgs> CommandBefore;
        internal void OnCommand(object s, CommandBeforeEventArgs e) => CommandBefore?.Invoke(s, e);
    }

    public class IAdo
    {
        readonly IFreeSql _f;
        internal IAdo(IFreeSql f) { _f = f; }
        public string ConnectionString => _f.ConnStr;
        public DataType DataType => _f.Type;
        /// <summary>Runs the given SQL as it is; a parameter object's properties become @name parameters.</summary>
        public int ExecuteNonQuery(string cmdText, object parms = null)
        { using (var db = _f.Db(false)) return new CommandInfo(db, cmdText, parms).Execute(); }
        public object ExecuteScalar(string cmdText, object parms = null)
        {
            using (var db = _f.Db(false))
            {
                var v = new CommandInfo(db, cmdText, parms).Execute<object>();
                return v is DBNull ? null : v;
            }
        }
    }

    /// <summary>Creates a missing table and adds missing columns (never drops or alters existing ones).</summary>
    public class ICodeFirst
    {
        readonly IFreeSql _f;
        internal ICodeFirst(IFreeSql f) { _f = f; }
        public bool SyncStructure<TEntity>() { SyncStructure(typeof(TEntity), null); return true; }
        public void SyncStructure(Type entityType, string tableName, bool isForceSync = false)
        {
            if (!isForceSync && entityType.GetCustomAttribute<DataAnnotations.TableAttribute>()?.DisableSyncStructure == true) return;
            var map = _f.Map;
            var table = tableName ?? map.TableName(entityType);
            var cols = map.Columns(entityType);
            var q = map.Quote(table);
            using (var db = _f.Db(false))
            {
                HashSet<string> existing = null;
                try
                {
                    using (var r = db.ExecuteReader($"SELECT * FROM {q} WHERE 1=0").Reader)
                        existing = new HashSet<string>(Enumerable.Range(0, r.FieldCount).Select(r.GetName), StringComparer.OrdinalIgnoreCase);
                }
                catch (DbException) { }
                if (existing == null)
                {
                    var defs = cols.Select(c => map.ColumnDdl(c, true)).ToList();
                    var pk = cols.Where(c => c.Attr.IsPrimary && !c.Attr.IsIdentity).Select(c => map.Quote(c.Name)).ToList();
                    if (pk.Count > 0) defs.Add($"PRIMARY KEY ({string.Join(", ", pk)})");
                    db.Execute($"CREATE TABLE {q} (\r\n  {string.Join(",\r\n  ", defs)}\r\n)");
                    return;
                }
                foreach (var c in cols.Where(c => !existing.Contains(c.Name)))
                    db.Execute($"ALTER TABLE {q} ADD {map.ColumnDdl(c, false)}");
            }
        }
    }

    /// <summary>FreeSql.Repository's repository: a thin layer over the same select/insert/update.</summary>
    public class IBaseRepository<TEntity> where TEntity : class
    {
        readonly IFreeSql _f;
        internal IBaseRepository(IFreeSql f) { _f = f; }
        public ISelect<TEntity> Select => _f.Select<TEntity>();
        public ISelect<TEntity> Where(Expression<Func<TEntity, bool>> exp) => Select.Where(exp);
        public int Update(TEntity entity) => _f.Update<TEntity>().SetSource(entity).ExecuteAffrows();
        /// <summary>Inserts each entity and writes a generated identity back into it.</summary>
        public List<TEntity> Insert(IEnumerable<TEntity> entitys)
        {
            var list = entitys.ToList();
            foreach (var e in list) _f.Insert<TEntity>().AppendData(e).InsertOne(e, true);
            return list;
        }
    }
}

/// <summary>The ORM instance (in the global namespace, as the callers use it).</summary>
public class IFreeSql : IDisposable
{
    internal readonly DataType Type;
    internal readonly string ConnStr;
    internal readonly bool InlineValues;
    internal readonly Mapping Map;
    readonly DataOptions _options;
    internal bool JsonMap;

    internal IFreeSql(DataType type, string conn, Action<DbCommand> monitor, bool noParams)
    {
        Type = type; ConnStr = conn; InlineValues = noParams;
        Ado = new IAdo(this); CodeFirst = new ICodeFirst(this); Aop = new IAop();
        Map = new Mapping(this);
        var o = new DataOptions();
        o = type == DataType.SqlServer
            ? o.UseSqlServer(conn, SqlServerVersion.v2012, LinqToDB.DataProvider.SqlServer.SqlServerProvider.SystemDataSqlClient)
            : o.UseMySql(conn, MySqlVersion.MySql57, MySqlProvider.MySqlConnector);
        _options = o.UseMappingSchema(Map.Schema)
            .UseInterceptor(new CommandHook(this, monitor))
            .UseCompareNulls(CompareNulls.LikeSql)
            .UseConcatenateOrderBy(true)
            .UseGuardGrouping(false);
    }

    public IAdo Ado { get; }
    public ICodeFirst CodeFirst { get; }
    /// <summary>Nothing to release: each command takes a connection from the provider's own pool.</summary>
    public void Dispose() { }
    public IAop Aop { get; }

    /// <summary>A linq2db context for one operation; it opens a pooled connection per command.</summary>
    internal DataConnection Db(bool inline = true) => new DataConnection(_options) { InlineParameters = inline && InlineValues };

    public ISelect<T1> Select<T1>() where T1 : class => new ISelect<T1>(this);
    public IInsert<T1> Insert<T1>() where T1 : class => new IInsert<T1>(this);
    public IInsert<T1> Insert<T1>(T1 source) where T1 : class => Insert<T1>().AppendData(source);
    public IInsert<T1> Insert<T1>(List<T1> source) where T1 : class => Insert<T1>().AppendData(source);
    public IUpdate<T1> Update<T1>() where T1 : class => new IUpdate<T1>(this);
    /// <summary>Update of the row whose primary key equals dywhere.</summary>
    public IUpdate<T1> Update<T1>(object dywhere) where T1 : class => Update<T1>().Where(Map.KeyEquals<T1>(dywhere));
    public IDelete<T1> Delete<T1>() where T1 : class => new IDelete<T1>(this);
    public IBaseRepository<TEntity> GetRepository<TEntity>() where TEntity : class => new IBaseRepository<TEntity>(this);
    /// <summary>Properties marked [JsonMap] are stored as JSON text from now on.</summary>
    public void UseJsonMap() => JsonMap = true;

    sealed class CommandHook : CommandInterceptor
    {
        readonly IFreeSql _f; readonly Action<DbCommand> _monitor;
        public CommandHook(IFreeSql f, Action<DbCommand> monitor) { _f = f; _monitor = monitor; }
        public override DbCommand CommandInitialized(CommandEventData eventData, DbCommand command)
        {
            _f.Aop.OnCommand(_f, new CommandBeforeEventArgs(command));
            _monitor?.Invoke(command);
            return command;
        }
    }
}
