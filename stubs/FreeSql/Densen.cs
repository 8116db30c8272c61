// Stand-in for the Densen.DataAcces library (the maker's own library, not served anywhere): FsqlCloud, which
// hands out one IFreeSql per connection string.
using System.Collections.Concurrent;
using FreeSql;

namespace Densen.DataAcces
{
    public class FsqlCloud
    {
        readonly ConcurrentDictionary<string, IFreeSql> _all = new ConcurrentDictionary<string, IFreeSql>();

        /// <summary>The SQL Server instance for this connection string, built once, the way Startup.getfsql builds one.</summary>
        public IFreeSql Use(string connectionString) => _all.GetOrAdd(connectionString, c =>
        {
            var fs = new FreeSqlBuilder().UseConnectionString(DataType.SqlServer, c).UseNoneCommandParameter(true).Build();
            fs.UseJsonMap();
            return fs;
        });
    }
}
