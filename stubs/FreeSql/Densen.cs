// Stand-in for the Densen.DataAcces library (the maker's own library, not served anywhere): FsqlCloud, which
// hands out one IFreeSql per connection string, and the FsqlCloudExtensions Aop handlers that
// Startup.getfsql subscribes. The library's handlers are not in the checkout and nothing in the program
// reads an effect of them, so here they leave every value as it is.
using System.Collections.Concurrent;
using FreeSql;
using FreeSql.Aop;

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

namespace Densen.DataAcces.NewFolder
{
    public static class FsqlCloudExtensions
    {
        public static void AuditValue(object sender, AuditValueEventArgs e) { }
        public static void ConfigEntityProperty(object sender, ConfigEntityPropertyEventArgs e) { }
    }
}

// Imported by two service files, which use nothing from it (a namespace exists only with a type in it).
namespace Densen.Extension { static class Ns { } }
