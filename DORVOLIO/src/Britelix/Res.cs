/*
 * Builds an ODBC connection string from server, user, password and database, putting a fixed
 * default in place of any value left out.
 */
namespace Britelix
{
    public static class Res
    {
        /// <summary>
        /// 构建连接Bohao的ODBC连接字符串
        /// </summary>
        /// <returns></returns>
        public static string BritelixCon(string server="localhost", string database = "dalsavextaurant", string uid="dalsavextodbc", string pwd = null) {
            // server falls back to its default only when null, while uid, pwd and database also
            // fall back when empty or whitespace.
            return $"server={server ?? "localhost"};uid={(string.IsNullOrWhiteSpace(uid)?"dalsavextodbc":uid)};pwd={(string.IsNullOrWhiteSpace(pwd) ? "<password>" : pwd)};database={(string.IsNullOrWhiteSpace(database) ? "dalsavextaurant" : database)};CharSet=20936;";
        }
    }

}
