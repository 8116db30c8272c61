// Stand-in for FreeSql's ISelect<T1> and its GroupBy (ISelectGrouping / ISelectGroupingAggregate). The calls
// only collect the parts of the query; a terminal call (ToList, First, Count, ...) composes them into one
// linq2db query in SQL order (source, joins, where, order, skip, take), runs it and fills the objects.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using System.Reflection;
using System.Text.RegularExpressions;
using System.Threading.Tasks;
using LinqToDB;
using LinqToDB.Data;

namespace FreeSql
{
    /// <summary>
    /// ISelect&lt;T1&gt; is a class here, whereas FreeSql declares ISelect&lt;T1&gt; as an
    /// interface; ISelectGrouping below is likewise a class instead of an interface.
    /// </summary>
    public class ISelect<T1> where T1 : class
    {
        internal readonly IFreeSql F;
        readonly List<LambdaExpression> _where = new List<LambdaExpression>();
        readonly List<(LambdaExpression, bool)> _order = new List<(LambdaExpression, bool)>();
        readonly List<LambdaExpression> _include = new List<LambdaExpression>();
        readonly List<(LambdaExpression cond, bool right)> _joins = new List<(LambdaExpression, bool)>();
        int? _skip, _take, _timeout;
        string _sql; object _sqlParms;
        Func<Type, string, string> _asTable;

        internal ISelect(IFreeSql f) { F = f; }

        public ISelect<T1> Where(Expression<Func<T1, bool>> exp) { _where.Add(exp); return this; }
        public ISelect<T1> WhereIf(bool condition, Expression<Func<T1, bool>> exp) => condition ? Where(exp) : this;
        /// <summary>Raw SQL condition, written into the WHERE clause as it is.</summary>
        public ISelect<T1> WhereIf(bool condition, string sql, object parms = null)
        {
            if (condition) _where.Add(Q.RawWhere<T1>(sql, parms));
            return this;
        }
        /// <summary>Appends to the ordering (a second OrderBy sorts within the first).</summary>
        public ISelect<T1> OrderBy<TMember>(Expression<Func<T1, TMember>> column) { _order.Add((column, false)); return this; }
        public ISelect<T1> OrderByDescending<TMember>(Expression<Func<T1, TMember>> column) { _order.Add((column, true)); return this; }
        public ISelect<T1> OrderByIf<TMember>(bool condition, Expression<Func<T1, TMember>> column, bool descending = false)
        { if (condition) _order.Add((column, descending)); return this; }
        public ISelect<T1> Skip(int offset) { _skip = offset; return this; }
        public ISelect<T1> Take(int limit) { _take = limit; return this; }
        public ISelect<T1> Limit(int limit) => Take(limit);
        public ISelect<T1> CommandTimeout(int timeout) { _timeout = timeout; return this; }
        public ISelect<T1> Include<TNavigate>(Expression<Func<T1, TNavigate>> navigateSelector) where TNavigate : class
        { _include.Add(navigateSelector); return this; }
        /// <summary>
        /// The then action is ignored in this stub, so the included collection is loaded
        /// unfiltered. In FreeSql, then configures the child query, for example a Where or Take on
        /// the collection.
        /// </summary>
        public ISelect<T1> IncludeMany<TNavigate>(Expression<Func<T1, IEnumerable<TNavigate>>> navigateSelector, Action<ISelect<TNavigate>> then = null) where TNavigate : class
        { _include.Add(navigateSelector); return this; }
        public ISelect<T1> IncludeByPropertyNameIf(bool condition, string property)
        {
            if (!condition) return this;
            var a = Expression.Parameter(typeof(T1), "a");
            _include.Add(Expression.Lambda(Expression.Property(a, property), a));
            return this;
        }
        /// <summary>Joins the navigation property the condition names, with that condition as ON.</summary>
        public ISelect<T1> InnerJoin(Expression<Func<T1, bool>> exp) { _joins.Add((exp, false)); return this; }
        public ISelect<T1> RightJoin(Expression<Func<T1, bool>> exp) { _joins.Add((exp, true)); return this; }
        /// <summary>The given SQL becomes the source of the rows; parms' properties are its @name values.</summary>
        public ISelect<T1> WithSql(string sql, object parms = null) { _sql = sql; _sqlParms = parms; return this; }
        public ISelect<T1> AsTable(Func<Type, string, string> tableRule) { _asTable = tableRule; return this; }
        /// <summary>
        /// The entity type argument is ignored and the query keeps T1. FreeSql's AsType switches
        /// the entity type the query maps to.
        /// </summary>
        public ISelect<T1> AsType(Type entityType) => this;

        public ISelectGrouping<TKey, T1> GroupBy<TKey>(Expression<Func<T1, TKey>> exp) => new ISelectGrouping<TKey, T1>(this, exp);

        /// <summary>
        /// includeNestedMembers is ignored here. In FreeSql it decides whether navigation data
        /// nested below the first level of joined objects is filled.
        /// </summary>
        public List<T1> ToList(bool includeNestedMembers = false) => Run(q => Enumerate<T1>(Q.Call("Select", q, Whole())));
        public List<TReturn> ToList<TReturn>(Expression<Func<T1, TReturn>> select) => Run(q => Enumerate<TReturn>(Q.Call("Select", q, Lam(Dto(select)))));
        public T1 First() => Run(q => Q.Exec<T1>("FirstOrDefault", Q.Call("Select", q, Whole())));
        public TMember First<TMember>(Expression<Func<T1, TMember>> select) => Run(q => Q.Exec<TMember>("FirstOrDefault", Q.Call("Select", q, Lam(Dto(select)))));
        public T1 ToOne() => First();
        public TReturn ToOne<TReturn>(Expression<Func<T1, TReturn>> select) => First(select);
        public long Count() => Run(q => Q.Exec<long>("LongCount", q), false);
        public decimal Sum<TMember>(Expression<Func<T1, TMember>> column)
        {
            var l = Expression.Lambda(Expression.Convert(column.Body, typeof(decimal?)), column.Parameters);
            return Run(q => q.Provider.Execute<decimal?>(Expression.Call(typeof(Queryable), "Sum", null, Q.Call("Select", q, Lam(l)).Expression)), false) ?? 0;
        }
        public TMember Max<TMember>(Expression<Func<T1, TMember>> column)
        {
            var t = typeof(TMember).IsValueType && Nullable.GetUnderlyingType(typeof(TMember)) == null ? typeof(Nullable<>).MakeGenericType(typeof(TMember)) : typeof(TMember);
            var l = Expression.Lambda(Expression.Convert(column.Body, t), column.Parameters);
            var v = Run(q => q.Provider.Execute<object>(Expression.Call(typeof(Queryable), "Max", new[] { q.ElementType, t }, q.Expression, Expression.Quote(Lam(l)))), false);
            return v == null ? default : (TMember)v;
        }
        /// <summary>Deletes the rows this query selects (by primary key, so order and paging count).</summary>
        public IDelete<T1> ToDelete()
        {
            var key = F.Map.Keys(typeof(T1)).First().Prop;
            return new IDelete<T1>(F, db =>
            {
                var sub = Query(db, true);
                var a = Expression.Parameter(typeof(T1), "a");
                var keys = Q.Call("Select", sub, Expression.Lambda(Expression.Property(a, key), a));
                var x = Expression.Parameter(typeof(T1), "x");
                var pred = Expression.Lambda<Func<T1, bool>>(Expression.Call(typeof(Queryable), "Contains", new[] { key.PropertyType }, keys.Expression, Expression.Property(x, key)), x);
                return db.GetTable<T1>().Where(pred);
            });
        }

        // ---- composition ----
        ParameterExpression _row;                         // element parameter when joins are used
        readonly Dictionary<PropertyInfo, Expression> _navs = new Dictionary<PropertyInfo, Expression>();

        internal TResult Run<TResult>(Func<IQueryable, TResult> f, bool ordered = true)
        {
            using (var db = F.Db())
            {
                if (_timeout.HasValue) db.CommandTimeout = _timeout.Value;
                return f(Query(db, ordered));
            }
        }

        static List<T> Enumerate<T>(IQueryable q) => ((IEnumerable<T>)q).ToList();

        internal IQueryable Query(DataConnection db, bool ordered)
        {
            IQueryable<T1> src;
            if (_sql != null) { var (fmt, args) = Raw(_sql, _sqlParms); src = db.FromSql<T1>(new RawSqlString(fmt), args); }
            else
            {
                var t = db.GetTable<T1>();
                var name = _asTable?.Invoke(typeof(T1), F.Map.TableName(typeof(T1)));
                src = name != null ? t.TableName(name) : t;
            }
            var joined = new List<PropertyInfo>();
            foreach (var (cond, _) in _joins) joined.Add(NavsIn(cond).First(p => !joined.Contains(p)));
            foreach (var inc in _include)
                if (!(inc.Body is MemberExpression me && joined.Contains(me.Member)))
                    src = (IQueryable<T1>)typeof(LinqExtensions).GetMethods().First(m => m.Name == "LoadWith" && m.GetParameters().Length == 2)
                        .MakeGenericMethod(typeof(T1), inc.ReturnType).Invoke(null, new object[] { src, inc });
            IQueryable q = src;
            if (joined.Count > 0) q = Join(db, src, joined);
            foreach (var w in _where) q = Q.Call("Where", q, Lam(w));
            if (ordered)
                for (int i = 0; i < _order.Count; i++)
                    q = Q.Call((i == 0 ? "OrderBy" : "ThenBy") + (_order[i].Item2 ? "Descending" : ""), q, Lam(_order[i].Item1));
            if (_skip.HasValue) q = Q.Int("Skip", q, _skip.Value);
            if (_take.HasValue) q = Q.Int("Take", q, _take.Value);
            return q;
        }

        /// <summary>Rows of JoinRow: A is the main entity, N1/N2 the joined navigation objects.</summary>
        IQueryable Join(DataConnection db, IQueryable<T1> src, List<PropertyInfo> navs)
        {
            // FreeSql's ISelect<T1> allows any number of InnerJoin/RightJoin calls; this stub
            // throws once a query has more than two of them.
            if (navs.Count > 2) throw new NotSupportedException("more than two joins");
            var nt = navs.Select(p => p.PropertyType).Concat(new[] { typeof(object), typeof(object) }).Take(2).ToArray();
            var rowT = typeof(JoinRow<,,>).MakeGenericType(typeof(T1), nt[0], nt[1]);
            _navs.Clear();
            IQueryable q = src;
            for (int k = 0; k < navs.Count; k++)
            {
                var cur = Expression.Parameter(q.ElementType, "r");
                var n = Expression.Parameter(navs[k].PropertyType, "n" + (k + 1));
                var aExpr = k == 0 ? (Expression)cur : Expression.Property(cur, "A");
                var map = new Dictionary<PropertyInfo, Expression>();
                for (int j = 0; j < k; j++) map[navs[j]] = Expression.Property(cur, "N" + (j + 1));
                map[navs[k]] = n;
                var cond = Expression.Lambda(new Rw(_joins[k].cond.Parameters[0], aExpr, map).Visit(_joins[k].cond.Body), n);
                var table = typeof(DataExtensions).GetMethods().First(m => m.Name == "GetTable" && m.GetParameters().Length == 1)
                    .MakeGenericMethod(navs[k].PropertyType).Invoke(null, new object[] { db });
                var name = _asTable?.Invoke(navs[k].PropertyType, F.Map.TableName(navs[k].PropertyType));
                if (name != null) table = typeof(LinqExtensions).GetMethod("TableName").MakeGenericMethod(navs[k].PropertyType).Invoke(null, new[] { table, name });
                var joinM = typeof(LinqExtensions).GetMethods().First(m => m.Name == (_joins[k].right ? "RightJoin" : "InnerJoin") && m.GetParameters().Length == 2)
                    .MakeGenericMethod(navs[k].PropertyType);
                var inner = Expression.Lambda(typeof(Func<,>).MakeGenericType(cur.Type, typeof(IEnumerable<>).MakeGenericType(navs[k].PropertyType)),
                    Expression.Call(joinM, Expression.Constant(table), Expression.Quote(cond)), cur);
                var r2 = Expression.Parameter(navs[k].PropertyType, "n");
                var binds = new List<MemberBinding> { Expression.Bind(rowT.GetProperty("A"), aExpr) };
                for (int j = 0; j < k; j++) binds.Add(Expression.Bind(rowT.GetProperty("N" + (j + 1)), Expression.Property(cur, "N" + (j + 1))));
                binds.Add(Expression.Bind(rowT.GetProperty("N" + (k + 1)), r2));
                var result = Expression.Lambda(Expression.MemberInit(Expression.New(rowT), binds), cur, r2);
                q = q.Provider.CreateQuery(Expression.Call(typeof(Queryable), "SelectMany", new[] { q.ElementType, navs[k].PropertyType, rowT },
                    q.Expression, Expression.Quote(inner), Expression.Quote(result)));
            }
            _row = Expression.Parameter(rowT, "r");
            for (int j = 0; j < navs.Count; j++) _navs[navs[j]] = Expression.Property(_row, "N" + (j + 1));
            return q;
        }

        IEnumerable<PropertyInfo> NavsIn(LambdaExpression l)
        {
            var found = new List<PropertyInfo>();
            new Finder(e => { if (e is MemberExpression m && m.Expression == l.Parameters[0] && m.Member is PropertyInfo p && !F.Map.Columns(typeof(T1)).Any(c => c.Prop.Name == p.Name)) found.Add(p); }).Visit(l.Body);
            return found.Distinct();
        }

        /// <summary>A lambda over T1 turned into one over the query's element (the same unless joined).</summary>
        internal LambdaExpression Lam(LambdaExpression l)
        {
            if (_row == null) return l;
            return Expression.Lambda(new Rw(l.Parameters[0], Expression.Property(_row, "A"), _navs).Visit(l.Body), _row);
        }

        LambdaExpression Whole()
        {
            var a = Expression.Parameter(typeof(T1), "a");
            if (_row == null) return Expression.Lambda(a, a);
            Expression body = Expression.Property(_row, "A");
            foreach (var kv in _navs)
                body = Expression.Call(typeof(Q).GetMethod(nameof(Q.Attach)).MakeGenericMethod(typeof(T1)), body, Expression.Constant(kv.Key), Expression.Convert(kv.Value, typeof(object)));
            return Expression.Lambda(body, _row);
        }

        /// <summary>new Dto() / new Dto { X = .. }: every other settable Dto property is filled from the
        /// same-named column of T1, then of the joined or included navigation objects.</summary>
        LambdaExpression Dto(LambdaExpression l)
        {
            NewExpression ne = l.Body as NewExpression ?? (l.Body as MemberInitExpression)?.NewExpression;
            if (ne == null || ne.Arguments.Count > 0 || ne.Type.Name.Contains("AnonymousType")) return l;
            var binds = (l.Body as MemberInitExpression)?.Bindings.ToList() ?? new List<MemberBinding>();
            var a = l.Parameters[0];
            var sources = new List<(Expression, Type)> { (a, typeof(T1)) };
            foreach (var p in _navs.Keys) sources.Add((Expression.Property(a, p), p.PropertyType));
            foreach (var inc in _include) if (inc.Body is MemberExpression me && me.Expression == inc.Parameters[0] && !_navs.ContainsKey((PropertyInfo)me.Member))
                    sources.Add((Expression.Property(a, (PropertyInfo)me.Member), me.Type));
            foreach (var p in ne.Type.GetProperties().Where(p => p.CanWrite && p.GetSetMethod() != null && p.GetIndexParameters().Length == 0))
            {
                if (binds.Any(b => b.Member.Name == p.Name)) continue;
                foreach (var (e, t) in sources)
                {
                    var c = F.Map.Columns(t).FirstOrDefault(x => string.Equals(x.Prop.Name, p.Name, StringComparison.OrdinalIgnoreCase));
                    if (c == null) continue;
                    Expression v = Expression.Property(e, c.Prop);
                    if (v.Type != p.PropertyType)
                    {
                        if ((Nullable.GetUnderlyingType(v.Type) ?? v.Type) != (Nullable.GetUnderlyingType(p.PropertyType) ?? p.PropertyType)
                            && !p.PropertyType.IsAssignableFrom(v.Type) && !(Numeric(v.Type) && Numeric(p.PropertyType))) continue;
                        v = Expression.Convert(v, p.PropertyType);
                    }
                    binds.Add(Expression.Bind(p, v));
                    break;
                }
            }
            return Expression.Lambda(Expression.MemberInit(ne, binds), a);
        }

        /// <summary>A number type (or its nullable): FreeSql converts the value read between these, e.g. decimal Quantity to int.</summary>
        static bool Numeric(Type t) => Type.GetTypeCode(Nullable.GetUnderlyingType(t) ?? t) is TypeCode c && c >= TypeCode.SByte && c <= TypeCode.Decimal;

        /// <summary>Given SQL with @name values from an object's properties, as linq2db raw SQL ({n} placeholders).</summary>
        internal static (string, object[]) Raw(string sql, object parms)
        {
            var s = sql.Replace("{", "{{").Replace("}", "}}");
            var args = new List<object>();
            if (parms != null)
                foreach (var p in parms.GetType().GetProperties())
                {
                    var before = s;
                    s = Regex.Replace(s, "@" + p.Name + @"\b", "{" + args.Count + "}", RegexOptions.IgnoreCase);
                    if (s != before) args.Add(p.GetValue(parms));
                }
            return (s, args.ToArray());
        }
    }

    public class JoinRow<TA, TN1, TN2> { public TA A { get; set; } public TN1 N1 { get; set; } public TN2 N2 { get; set; } }

    /// <summary>Replaces a lambda parameter (and parameter.Nav for joined navigation properties).</summary>
    sealed class Rw : ExpressionVisitor
    {
        readonly ParameterExpression _p; readonly Expression _to; readonly Dictionary<PropertyInfo, Expression> _navs;
        public Rw(ParameterExpression p, Expression to, Dictionary<PropertyInfo, Expression> navs = null) { _p = p; _to = to; _navs = navs; }
        protected override Expression VisitParameter(ParameterExpression node) => node == _p ? _to : node;
        protected override Expression VisitMember(MemberExpression node)
        {
            if (_navs != null && node.Expression == _p && node.Member is PropertyInfo p && _navs.TryGetValue(p, out var e)) return e;
            return base.VisitMember(node);
        }
    }

    sealed class Finder : ExpressionVisitor
    {
        readonly Action<Expression> _a;
        public Finder(Action<Expression> a) { _a = a; }
        public override Expression Visit(Expression node) { if (node != null) _a(node); return base.Visit(node); }
    }

    static class Q
    {
        public static IQueryable Call(string m, IQueryable q, LambdaExpression l)
        {
            var two = m != "Where";
            return q.Provider.CreateQuery(Expression.Call(typeof(Queryable), m, two ? new[] { q.ElementType, l.ReturnType } : new[] { q.ElementType }, q.Expression, Expression.Quote(l)));
        }
        public static IQueryable Int(string m, IQueryable q, int n) =>
            q.Provider.CreateQuery(Expression.Call(typeof(Queryable), m, new[] { q.ElementType }, q.Expression, Expression.Constant(n)));
        public static T Exec<T>(string m, IQueryable q) =>
            q.Provider.Execute<T>(Expression.Call(typeof(Queryable), m, new[] { q.ElementType }, q.Expression));
        /// <summary>A raw SQL condition as a linq2db predicate (the SQL text is kept as it is).</summary>
        public static Expression<Func<T, bool>> RawWhere<T>(string sql, object parms)
        {
            var (fmt, args) = ISelect<object>.Raw(sql, parms);
            var body = Expression.Call(typeof(Sql).GetMethod(nameof(Sql.Expr), new[] { typeof(RawSqlString), typeof(object[]) }).MakeGenericMethod(typeof(bool)),
                Expression.Constant(new RawSqlString(fmt)), Expression.Constant(args));
            return Expression.Lambda<Func<T, bool>>(body, Expression.Parameter(typeof(T), "a"));
        }
        /// <summary>Runs client-side on each row: puts a joined navigation object into its property.</summary>
        public static T Attach<T>(T a, PropertyInfo p, object nav) { if (a != null) p.SetValue(a, nav); return a; }
    }

    public class ISelectGrouping<TKey, TValue> where TValue : class
    {
        readonly ISelect<TValue> _s; readonly LambdaExpression _key;
        readonly List<LambdaExpression> _having = new List<LambdaExpression>();
        readonly List<LambdaExpression> _order = new List<LambdaExpression>();
        int? _limit;
        internal ISelectGrouping(ISelect<TValue> s, LambdaExpression key) { _s = s; _key = key; }

        public ISelectGrouping<TKey, TValue> Having(Expression<Func<ISelectGroupingAggregate<TKey, TValue>, bool>> exp) { _having.Add(exp); return this; }
        public ISelectGrouping<TKey, TValue> OrderBy<TMember>(Expression<Func<ISelectGroupingAggregate<TKey, TValue>, TMember>> column) { _order.Add(column); return this; }
        public ISelectGrouping<TKey, TValue> Limit(int limit) { _limit = limit; return this; }
        public List<TReturn> ToList<TReturn>(Expression<Func<ISelectGroupingAggregate<TKey, TValue>, TReturn>> select) => _s.Run(q =>
        {
            var key = _s.Lam(_key);
            var g = q.Provider.CreateQuery(Expression.Call(typeof(Queryable), "GroupBy", new[] { q.ElementType, typeof(TKey) }, q.Expression, Expression.Quote(key)));
            var gt = typeof(IGrouping<,>).MakeGenericType(typeof(TKey), q.ElementType);
            foreach (var h in _having) g = Q.Call("Where", g, Agg(h, gt));
            for (int i = 0; i < _order.Count; i++) g = Q.Call(i == 0 ? "OrderBy" : "ThenBy", g, Agg(_order[i], gt));
            if (_limit.HasValue) g = Q.Int("Take", g, _limit.Value);
            return ((IEnumerable<TReturn>)Q.Call("Select", g, Agg(select, gt))).ToList();
        }, false);

        /// <summary>g.Key / g.Count() over the aggregate stand-in become the IGrouping's Key / LongCount().</summary>
        static LambdaExpression Agg(LambdaExpression l, Type gt)
        {
            var gp = Expression.Parameter(gt, "g");
            return Expression.Lambda(new AggRw(l.Parameters[0], gp).Visit(l.Body), gp);
        }
        sealed class AggRw : ExpressionVisitor
        {
            readonly ParameterExpression _from, _to;
            public AggRw(ParameterExpression from, ParameterExpression to) { _from = from; _to = to; }
            protected override Expression VisitMember(MemberExpression node) =>
                node.Expression == _from && node.Member.Name == "Key" ? Expression.Property(_to, "Key") : base.VisitMember(node);
            protected override Expression VisitMethodCall(MethodCallExpression node) =>
                node.Object == _from && node.Method.Name == "Count"
                    ? Expression.Call(typeof(Enumerable), "LongCount", new[] { _to.Type.GetGenericArguments()[1] }, _to)
                    : base.VisitMethodCall(node);
        }
    }

    /// <summary>The group inside GroupBy lambdas: its Key and row count (translated to SQL, never called).</summary>
    public class ISelectGroupingAggregate<TKey, TValue>
    {
        public TKey Key => throw new NotSupportedException("used only inside GroupBy expressions");
        public long Count() => throw new NotSupportedException("used only inside GroupBy expressions");
    }
}
