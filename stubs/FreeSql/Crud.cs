// Stand-in for FreeSql's IInsert<T1>, IUpdate<T1> (with Join<T2>), IDelete<T1> and the SqlServer provider's
// ExecuteSqlBulkCopy, over linq2db. As in FreeSql, an update or delete with no condition and no source
// changes nothing and returns 0.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using System.Reflection;
using System.Threading;
using System.Threading.Tasks;
using LinqToDB;
using LinqToDB.Data;
using LinqToDB.Linq;

namespace FreeSql
{
    public class IInsert<T1> where T1 : class
    {
        readonly IFreeSql _f;
        readonly List<T1> _data = new List<T1>();
        string _table;
        internal IInsert(IFreeSql f) { _f = f; }

        public IInsert<T1> AppendData(T1 source) { if (source != null) _data.Add(source); return this; }
        public IInsert<T1> AppendData(IEnumerable<T1> source) { if (source != null) _data.AddRange(source); return this; }
        public IInsert<T1> AsTable(string tableName) { _table = tableName; return this; }

        /// <summary>
        /// Runs one INSERT per appended row and adds up the counts, whereas FreeSql sends the rows
        /// together in batched statements.
        /// </summary>
        public int ExecuteAffrows()
        {
            using (var db = _f.Db())
                return _data.Sum(e => db.Insert(e, tableName: _table));
        }
        /// <summary>
        /// The cancellation token is ignored here, and the work just runs on a pool thread; FreeSql
        /// hands the token on to the command.
        /// </summary>
        public Task<int> ExecuteAffrowsAsync(CancellationToken cancellationToken = default) => Task.Run(() => ExecuteAffrows());
        /// <summary>Inserts the rows and returns the identity value of the last one.</summary>
        public long ExecuteIdentity()
        {
            long id = 0;
            foreach (var e in _data) id = InsertOne(e, false);
            return id;
        }
        internal long InsertOne(T1 e, bool writeBack)
        {
            var idCol = _f.Map.Columns(typeof(T1)).FirstOrDefault(c => c.Attr.IsIdentity);
            using (var db = _f.Db())
            {
                if (idCol == null) return db.Insert(e, tableName: _table);
                var id = Convert.ToInt64(db.InsertWithIdentity(e, tableName: _table));
                if (writeBack) idCol.Prop.SetValue(e, Convert.ChangeType(id, Nullable.GetUnderlyingType(idCol.Type) ?? idCol.Type));
                return id;
            }
        }
        /// <summary>All rows in multi-row INSERT statements.</summary>
        public void ExecuteSqlBulkCopy()
        {
            using (var db = _f.Db())
                db.BulkCopy(new BulkCopyOptions().WithBulkCopyType(BulkCopyType.MultipleRows).WithTableName(_table), _data);
        }
        public Task ExecuteSqlBulkCopyAsync() => Task.Run(() => ExecuteSqlBulkCopy());
    }

    public class IUpdate<T1> where T1 : class
    {
        readonly IFreeSql _f;
        readonly List<Expression<Func<T1, bool>>> _where = new List<Expression<Func<T1, bool>>>();
        readonly List<(LambdaExpression column, LambdaExpression value)> _sets = new List<(LambdaExpression, LambdaExpression)>();
        readonly List<T1> _source = new List<T1>();
        HashSet<string> _only, _ignore = new HashSet<string>();
        internal IUpdate(IFreeSql f) { _f = f; }

        public IUpdate<T1> Set<TMember>(Expression<Func<T1, TMember>> column, TMember value)
        { _sets.Add((column, Expression.Lambda(Expression.Constant(value, typeof(TMember)), column.Parameters))); return this; }
        /// <summary>Set(a => a.X == value): an assignment of value to X (also VB's a.X = value).</summary>
        public IUpdate<T1> Set<TMember>(Expression<Func<T1, TMember>> exp)
        {
            var (m, v) = Assign(exp.Body);
            _sets.Add((Expression.Lambda(m, exp.Parameters), Expression.Lambda(v, exp.Parameters)));
            return this;
        }
        public IUpdate<T1> SetSource(T1 source) { _source.Add(source); return this; }
        public IUpdate<T1> SetSource(IEnumerable<T1> source) { _source.AddRange(source); return this; }
        public IUpdate<T1> UpdateColumns(Expression<Func<T1, object>> columns) { _only = Members(columns); return this; }
        public IUpdate<T1> IgnoreColumns(Expression<Func<T1, object>> columns) { _ignore = Members(columns); return this; }
        public IUpdate<T1> Where(Expression<Func<T1, bool>> exp) { _where.Add(exp); return this; }
        public IUpdateJoin<T1, T2> Join<T2>(Expression<Func<T1, T2, bool>> on) where T2 : class => new IUpdateJoin<T1, T2>(_f, on);

        public int ExecuteAffrows()
        {
            using (var db = _f.Db())
            {
                // With sources, each row is updated by its mapped key, and any Set or Where calls
                // are dropped; FreeSql keeps them in the same statement.
                if (_source.Count > 0)
                    return _source.Sum(e => db.Update(e, (x, c) => !_ignore.Contains(c.MemberName) && (_only == null || _only.Contains(c.MemberName))));
                if (_where.Count == 0 || _sets.Count == 0) return 0;
                IQueryable<T1> q = db.GetTable<T1>();
                foreach (var w in _where) q = q.Where(w);
                var u = q.AsUpdatable();
                foreach (var (c, v) in _sets)
                    u = (IUpdatable<T1>)typeof(LinqExtensions).GetMethods().First(m => m.Name == "Set" && m.GetGenericArguments().Length == 2
                            && m.GetParameters()[0].ParameterType.Name.StartsWith("IUpdatable") && m.GetParameters()[2].ParameterType.Name.StartsWith("Expression")
                            && m.GetParameters()[2].ParameterType.GetGenericArguments()[0].GetGenericArguments().Length == 2)
                        .MakeGenericMethod(typeof(T1), c.ReturnType).Invoke(null, new object[] { u, c, v });
                return u.Update();
            }
        }
        /// <summary>
        /// As with inserts, the cancellation token goes unused.
        /// </summary>
        public Task<int> ExecuteAffrowsAsync(CancellationToken cancellationToken = default) => Task.Run(() => ExecuteAffrows());
        /// <summary>The sources, row by row (the stand-in database has no bulk load).</summary>
        public void ExecuteSqlBulkCopy() => ExecuteAffrows();

        static HashSet<string> Members(LambdaExpression l)
        {
            var set = new HashSet<string>();
            new Finder(e => { if (e is MemberExpression m && m.Expression == l.Parameters[0]) set.Add(m.Member.Name); }).Visit(l.Body);
            return set;
        }

        static Expression Strip(Expression e) { while (e.NodeType == ExpressionType.Convert || e.NodeType == ExpressionType.ConvertChecked) e = ((UnaryExpression)e).Operand; return e; }

        /// <summary>a.X == v (C#), Convert(a.X = v) or CompareString(a.X, v) = 0 (VB) to (member a.X, value v).</summary>
        internal static (MemberExpression, Expression) Assign(Expression body)
        {
            var b = Strip(body) as BinaryExpression;
            if (b == null || b.NodeType != ExpressionType.Equal) throw new NotSupportedException("Set expects a.Member == value: " + body);
            Expression l = Strip(b.Left), r = b.Right;
            if (l is MethodCallExpression mc && mc.Method.Name == "CompareString") { l = Strip(mc.Arguments[0]); r = mc.Arguments[1]; }
            var m = l as MemberExpression ?? throw new NotSupportedException("Set expects a.Member == value: " + body);
            if (r.Type != m.Type) r = Expression.Convert(Strip(r).Type == m.Type ? Strip(r) : r, m.Type);
            return (m, r);
        }
    }

    /// <summary>UPDATE T1 joined with T2: the condition, Set and Where see both rows.</summary>
    public class IUpdateJoin<T1, T2> where T1 : class where T2 : class
    {
        readonly IFreeSql _f;
        readonly List<LambdaExpression> _where = new List<LambdaExpression>();
        readonly List<(MemberExpression, Expression, ParameterExpression[])> _sets = new List<(MemberExpression, Expression, ParameterExpression[])>();
        internal IUpdateJoin(IFreeSql f, Expression<Func<T1, T2, bool>> on) { _f = f; _where.Add(on); }

        public IUpdateJoin<T1, T2> Set(Expression<Func<T1, T2, bool>> exp)
        {
            var (m, v) = IUpdate<T1>.Assign(exp.Body);
            _sets.Add((m, v, exp.Parameters.ToArray()));
            return this;
        }
        public IUpdateJoin<T1, T2> Where(Expression<Func<T1, T2, bool>> exp) { _where.Add(exp); return this; }

        public int ExecuteAffrows()
        {
            if (_sets.Count == 0) return 0;
            using (var db = _f.Db())
            {
                var t2 = db.GetTable<T2>();
                var q = db.GetTable<T1>().SelectMany(a => t2, (a, b) => new JoinRow<T1, T2, object> { A = a, N1 = b });
                var r = Expression.Parameter(typeof(JoinRow<T1, T2, object>), "r");
                Expression Row(Expression e, ParameterExpression[] ps) =>
                    new Rw(ps[1], Expression.Property(r, "N1")).Visit(new Rw(ps[0], Expression.Property(r, "A")).Visit(e));
                foreach (var w in _where) q = q.Where(Expression.Lambda<Func<JoinRow<T1, T2, object>, bool>>(Row(w.Body, w.Parameters.ToArray()), r));
                var setter = Expression.Lambda<Func<JoinRow<T1, T2, object>, T1>>(Expression.MemberInit(Expression.New(typeof(T1)),
                    _sets.Select(s => Expression.Bind(s.Item1.Member, Row(s.Item2, s.Item3)))), r);
                return q.Update(x => x.A, setter);
            }
        }
    }

    public class IDelete<T1> where T1 : class
    {
        readonly IFreeSql _f;
        readonly Func<DataConnection, IQueryable<T1>> _source;
        readonly List<Expression<Func<T1, bool>>> _where = new List<Expression<Func<T1, bool>>>();
        string _table;
        internal IDelete(IFreeSql f, Func<DataConnection, IQueryable<T1>> source = null) { _f = f; _source = source; }

        public IDelete<T1> Where(Expression<Func<T1, bool>> exp) { _where.Add(exp); return this; }
        /// <summary>Raw SQL condition, written as it is.</summary>
        public IDelete<T1> Where(string sql, object parms = null) { _where.Add(Q.RawWhere<T1>(sql, parms)); return this; }
        public IDelete<T1> AsTable(string tableName) { _table = tableName; return this; }

        public int ExecuteAffrows()
        {
            if (_where.Count == 0 && _source == null) return 0;
            using (var db = _f.Db())
            {
                var q = _source?.Invoke(db) ?? (_table != null ? db.GetTable<T1>().TableName(_table) : db.GetTable<T1>());
                foreach (var w in _where) q = q.Where(w);
                return q.Delete();
            }
        }
        /// <summary>
        /// As with inserts, the cancellation token goes unused.
        /// </summary>
        public Task<int> ExecuteAffrowsAsync(CancellationToken cancellationToken = default) => Task.Run(() => ExecuteAffrows());
    }
}
