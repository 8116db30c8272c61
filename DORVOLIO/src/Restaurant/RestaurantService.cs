/*
 * Sets up one shared FreeSql connection to SQL Server for the restaurant code and resets print
 * markers on order lines. Startup.fsql calls LazyInit first. On the first pass LazyInit builds the
 * connection string and runs a database update through an Rservice. Later calls reuse the cached
 * instance. ContainsPlus is a small null-tolerant substring test.
 */
using DORVOLIO.EnumsRes;
using DORVOLIO.Models.Restaurant;
using Densen.DataAcces;
using FreeSql;
using Microsoft.Win32;
using Newtonsoft.Json;
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Net.Http;
using System.Runtime.Caching;
using System.Threading.Tasks;

namespace DORVOLIO.Restaurant
{
    public partial class Rservice
    {
        public async Task PrintProdDetailsToComanda(int orderID, EnumsRes.PrintType prntype)
        {
            {
                var prntypestr = prntype.ToString();
                // A single UPDATE clears Action and zeroes PrnQty, limited to this order's lines
                // whose Action still equals the print type's name; for example, a line tagged with
                // that name ends with no action and quantity 0, while other lines stay untouched.
                var prdSup = fsql.Update<ResOrderDetails>().Set(a => a.Action == "");
                await prdSup.Set(a => a.PrnQty == 0).Where(a => a.OrderID == orderID && a.Action == prntypestr).ExecuteAffrowsAsync();
            }
        }
    }
    public static class ObjectsExtensions
    {
        public static bool ContainsPlus(this string source, string toCheck, StringComparison comp = StringComparison.OrdinalIgnoreCase)
        {
            // An empty toCheck returns false here, unlike IndexOf, which would report a match at
            // position 0; with the default comparison, "Pizza" contains "ZZ".
            if (string.IsNullOrEmpty(source) || string.IsNullOrEmpty(toCheck))
                return false;
            return source.IndexOf(toCheck, comp) >= 0;
        }
    }
    public class Startup
    {
        public static IFreeSql _fsql;
        public static Rservice.ReportOptions Options { get; set; } = new Rservice.ReportOptions();
        /// <summary>
        /// Because updatedb is true, the first call, made while connstr is still null, also runs
        /// the database update; later calls skip LazyInit's body and return the cached instance, so
        /// g and s only matter on that first call.
        /// </summary>
        public static IFreeSql fsql(GlobalValues g = null, GlobalSettings s = null)
        {
            LazyInit(null, true, g, s);
            _fsql = _fsql ?? getfsql(connstr);
            return _fsql;
        }

        public static void LazyInit(string db, bool updatedb = false, GlobalValues g = null, GlobalSettings s = null)
        {
            // The body runs once: connstr is assigned before the update starts, so any nested
            // LazyInit call returns at once; if connstr was set from outside beforehand, nothing
            // here runs, including the update.
            if (connstr == null)
            {
                db = db ?? "res_data";
                connstr = $@"Data Source=db-server.example\sqlexpress,1200;Initial Catalog={db};Persist Security Info=True;MultipleActiveResultSets=true;User ID=sa;Password={Rservice.PP2011};Connect Timeout=30";

                GlobalValues glob = g ?? GlobalValues.Create("LazyInit");
                GlobalSettings sett = s ?? GlobalSettings.Create(null, "LazyInit");

                glob.ConnectionString = connstr;
                if (updatedb)
                {
                    Rservice rservice = new Rservice(glob, sett);
                    rservice.UpdateDB();
                }
            }
        }

        public static string connstr { get; set; }
        public static IFreeSql getfsql(string connstr)
        {

            // The appended pool settings recycle connections after 15 seconds and allow up to 1000
            // pooled connections.
            connstr += ";connection lifetime=15;min pool size=1;app=FreeRes;max pool size=1000;";

            IFreeSql fs = new FreeSql.FreeSqlBuilder()
                .UseConnectionString(DataType.SqlServer, connstr, typeof(FreeSql.SqlServer.SqlServerProvider<>))
                .UseMonitorCommand(cmd => Debug.WriteLine($"Startup版本监控  " + cmd.CommandText + Environment.NewLine))
                .UseNoneCommandParameter(true)
                .Build();
            fs.UseJsonMap();
            // Every command gets a 300-second timeout, overriding the provider default.
            fs.Aop.CommandBefore += (_, e) => { e.Command.CommandTimeout = 300; };

            return fs;
        }
    }
}
