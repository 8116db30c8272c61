using DORVOLIO.API;
using DORVOLIO.EnumsRes;
using DORVOLIO.Models.Dto;
using DORVOLIO.Models.Entity;
using DORVOLIO.Models.Restaurant;
using Densen.DataAcces;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Text;
using System.IO;
using System.Linq;
using System.Runtime.Caching;
using System.Drawing.Printing;
using FreeSql.DataAnnotations;
using FreeSql;

namespace DORVOLIO.Restaurant
{
    public partial class Rservice
    {
        protected DORVOLIO.API.AppResService _restService = new AppResService(null);
        /// <summary>
        /// Newtonsoft drops null properties when serializing with this setting, so absent fields
        /// never appear as explicit nulls in the JSON.
        /// </summary>
        private readonly JsonSerializerSettings setting = new()
        {
            NullValueHandling = NullValueHandling.Ignore
        };
        /// <summary>
        /// Same null handling as setting, but the JSON is written indented over several lines.
        /// </summary>
        private readonly JsonSerializerSettings setting2 = new()
        {
            NullValueHandling = NullValueHandling.Ignore,
            Formatting = Formatting.Indented
        };
        private ObjectCache cache = MemoryCache.Default;
        private CacheItemPolicy cacheItemPolicy = new()
        {
            AbsoluteExpiration = DateTimeOffset.Now.AddSeconds(20)
        };
        /// <summary>
        /// Sample text for a test print, with Spanish accented letters so a printer's code page can
        /// be checked.
        /// </summary>
        public string strOutputData = "Print test 小票打印测试支持西班牙语特殊字符 ñ Ñ á é í ó ú Á É Í Ó Ú" + Environment.NewLine + "NO.COD.";
        public int downloadpic = 0;
        /// <summary>
        /// Target schema version: UpdateDB keeps migrating while the stored "Ver" is below this
        /// value.
        /// </summary>
        public int verFinal = 123;
        private static readonly string Decrypt_Key = "<DECRYPT_KEY>";
        private static readonly string Decrypt_AES_IV = "<DECRYPT_AES_IV>";
        public string ConnectionString { get; set; }
        /// <summary>
        /// 连接到云端数据库的对象
        /// </summary>
        public FsqlCloud fsqlCloud { get; set; }
        /// <summary>
        /// 全局应用值
        /// </summary>
        public GlobalValues G { get; set; }
        /// <summary>
        /// 全局应用设置
        /// </summary>
        public GlobalSettings S { get; set; }
        #region 构造函数
        /// <summary>
        /// 访问本机数据库的构造函数
        /// </summary>
        public Rservice()
        {
            // The parameterless constructor builds its own G and S, and leaves fsqlCloud and
            // ConnectionString unset, so fsql always goes to Startup.fsql.
            G = GlobalValues.Create();
            S = GlobalSettings.Create(propertyName: ".ctor");

        }
        public Rservice(FsqlCloud fsqlCloud, GlobalValues g, GlobalSettings s)
        {
            // Setting fsqlCloud alone does not switch to the cloud: fsql also needs
            // ConnectionString to be non-null.
            this.fsqlCloud = fsqlCloud;
            G = g;
            S = s;
        }
        public Rservice(GlobalValues g, GlobalSettings s)
        {
            // fsqlCloud stays null here, so every query goes through Startup.fsql(G, S).
            G = g;
            S = s;
        }
        #endregion
        #region Fsql
        /// <summary>
        /// Evaluated on every access, so each query picks its source at call time: the cloud
        /// connection when both fsqlCloud and ConnectionString are set, otherwise the instance from
        /// Startup.fsql built from G and S.
        /// </summary>
        public IFreeSql fsql
        {
            get
            {
                if (fsqlCloud != null && ConnectionString != null)
                {
                    return fsqlCloud.Use(ConnectionString);
                }
                return Startup.fsql(G, S);
            }
        }
        #endregion
        /// <summary>
        /// Null becomes "", and every '‰' is removed. Example: "5‰" gives "5".
        /// </summary>
        internal static string StripPermille(string item)
        {
            return (item ?? "").Replace("‰", "");
        }
        #region 更新数据库
        /// <summary>
        /// 更新数据库
        /// </summary>
        /// <returns></returns>
        public bool UpdateDB()
        {
            // The stored version drives the loop: each pass runs the step for the current version,
            // persists the next number, and reads it back.
            int v_ = Convert.ToInt32(GetConfigFromkeyname("Ver"));
            while (v_ < verFinal)
            {
                // SQL_quiry1 and ExecuteNonQuery already swallow their own errors, so only a
                // failure in a direct fsql call (SyncStructure, Update, SetBool) reaches the
                // catch. When it does, v_ is still the old version, so v_++ skips that step and
                // the stored version still moves forward.
                try
                {
                    // Each case sets v_ to the next version. Some cases share a body and some jump
                    // ahead. Example: a stored 116 runs the Print_Count insert, stores 118, then
                    // 118 adds Check_iTable and stores 119, and so on until 123 ends the loop.
                    switch (v_)
                    {

                        // From 121 or 122 this resyncs ResAppOrders and jumps straight to 123, the
                        // final version.
                        case 122: case 121:
                            fsql.CodeFirst.SyncStructure<ResAppOrders>();
                            v_ = 123; break;
                        case 120:
                            fsql.CodeFirst.SyncStructure<ResAppOrders>();
                            fsql.CodeFirst.SyncStructure<ResAppOrderDetails>();
                            v_ = 121; break;
                        case 119:
                            // In the ConfigKey overload of AddBool the second argument is the
                            // description and the third the value. Here default passes a null
                            // description, which falls back to the enum's description attribute,
                            // and a false value.
                            AddBool(ConfigKey.ExtendTable, default, default);
                            v_ = 120; break;
                        case 118:
                            AddBool(ConfigKey.Check_iTable, default, default);
                            v_ = 119; break;
                        case 117: case 116:
                            AddBool(ConfigKey.Print_Count, default, default);
                            v_ = 118; break;
                        case 115:
                            AddBool(ConfigKey.SetJunkCount, default, default);
                            AddBool(ConfigKey.SetJunkCount_CanWedge, default, default);
                            AddBool(ConfigKey.SetJunkCountDeleteSpecial, default, default);
                            Add(ConfigKey.Junk_ServicePhone, "€", default);
                            v_ = 116; break;
                        case 114:
                            AddBool(ConfigKey.SetJunkCount_Override, default, default);
                            v_ = 115; break;
                        case 113:
                            AddBool(ConfigKey.NumUserName, default, default);
                            v_ = 114; break;
                        case 112:
                            AddBool(ConfigKey.JunkCountPrnGroup, default, default);
                            AddBool(ConfigKey.PrintJunkCountSpace, default, default);
                            AddBool(ConfigKey.SetJunkCountHome, default, default);
                            v_ = 113; break;
                        case 111:
                            // The true third argument makes setprinterTray start as "true" when
                            // the key is first inserted.
                            AddBool(ConfigKey.setprinterTray, default, true);
                            v_ = 112; break;
                        case 110:
                            AddBool(ConfigKey.TouchMode, default, true);
                            AddBool(ConfigKey.Use_AliPay, default, default);
                            v_ = 111; break;
                        case 109:
                            AddBool(ConfigKey.SBurnColor, default, default);
                            v_ = 110; break;
                        case 108:
                            AddBool(ConfigKey.IsRounding, default, default);
                            v_ = 109; break;
                        case 107:
                            AddBool(ConfigKey.setprintimgModerate, default, default);
                            v_ = 108; break;
                        case 106:
                            AddBool(ConfigKey.UpCART, default, true);
                            v_ = 107; break;
                        case 105:
                            AddBool(ConfigKey.setprintLR, default, true);
                            v_ = 106; break;
                        case 104:
                            AddBool(ConfigKey.reprint_Subtotal, default, true);
                            v_ = 105; break;
                        case 103:
                            // These keys are inserted with empty values only where missing, so
                            // text already stored for them is kept.
                            Add(ConfigKey.Ti_W8payNo, "", default);
                            Add(ConfigKey.Ti_W8payYes, "", default);
                            Add(ConfigKey.Ti_W8payIng, "", default);
                            Add(ConfigKey.Ti_RemarkNull, "", default);
                            Add(ConfigKey.Ti_new, "", default);
                            Add(ConfigKey.Ti_w8new, "", default);
                            Add(ConfigKey.Ti_ordered, "", default);
                            Add(ConfigKey.PrnBill, "", default);
                            Add(ConfigKey.Ti_W1, "", default);
                            Add(ConfigKey.Ti_W2, "", default);
                            Add(ConfigKey.Ti_W3, "", default);
                            Add(ConfigKey.Ti_W4, "", default);
                            Add(ConfigKey.Ti_W5, "", default);
                            v_ = 104; break;
                        case 102:
                            升级E_Invoice();
                            v_ = 103; break;
                        case 101:
                            UpdateConfigInt(ConfigKey.endMethod);
                            UpdateConfigInt(ConfigKey.WorkperiodType);
                            UpdateConfigInt(ConfigKey.set_rad_face_size);
                            v_ = 102; break;
                        case 100:
                            Add(ConfigKey.Restaurant_Config_title, "", default);
                            Add(ConfigKey.restaurant_config_accords, "", default);
                            Add(ConfigKey.Restaurant_Config_footer, "", default);
                            Add(ConfigKey.Restaurant_Config_text1, "", default);
                            Add(ConfigKey.Restaurant_Config_text2, "", default);
                            v_ = 101; break;
                        case 99:
                            // Unlike AddBool, which only inserts a missing key (as version 92
                            // did), SetBool overwrites the stored value, so JunkCount_Automatic
                            // becomes true even on databases that already had it.
                            SetBool(ConfigKey.JunkCount_Automatic, true);
                            v_ = 100; break;
                        case 98:
                            fsql.CodeFirst.SyncStructure<E_Invoice>();
                            v_ = 99; break;
                        case 97:
                            // Null UnitsOnOrder values become 0 for products, so later arithmetic
                            // on the column starts from a number.
                            fsql.Update<ResProducts>().Set(a => a.UnitsOnOrder, 0).Where(a => a.UnitsOnOrder == null).ExecuteAffrows();
                            v_ = 98; break;
                        case 96:
                            fsql.CodeFirst.SyncStructure<E_Invoice>();
                            v_ = 97; break;
                        case 95:
                            AddBool(ConfigKey.NeedPayIsfffff, default, true);
                            v_ = 96; break;
                        case 94:
                            AddBool(ConfigKey.NoJunkAppPay, default, default);
                            v_ = 95; break;
                        case 93:
                            AddBool(ConfigKey.NoJunkAPPOrder, default, default);
                            v_ = 94; break;
                        case 92:
                            AddBool(ConfigKey.JunkCount_Automatic, default, true);
                            v_ = 93; break;
                        case 91:
                            Add(ConfigKey.JunkCount_Setting, "", default);
                            v_ = 92; break;
                        case 90:
                            // Only rows whose Tax equals default (0) get the current GetTaxDbl
                            // rate, cast to float for the column. Rows with their own rate keep
                            // it.
                            fsql.Update<ResProducts>().Set(a => a.Tax, (float)GetTaxDbl).Where(a => a.Tax == default).ExecuteAffrows();
                            v_ = 91; break;
                        case 89:
                            // InvariantCulture keeps a '.' decimal separator in the SQL text.
                            // Example: 0.21 is written as "0.21" rather than "0,21" under a
                            // Spanish culture, which SQL would not read as one number.
                            SQL_quiry1(添加默认值("Products", nameof(ResProducts.Tax), GetTaxDbl.ToString(System.Globalization.CultureInfo.InvariantCulture)));
                            SQL_quiry1($"update Products set Tax = {GetTaxDbl.ToString(System.Globalization.CultureInfo.InvariantCulture)} where  Tax = 0 or Tax IS NULL");
                            v_ = 90; break;
                        case 88:
                            AddInt(ConfigKey.Cannel_printer_speed_rading, 500, default);
                            v_ = 89; break;
                        case 87:
                            fsql.CodeFirst.SyncStructure<DORVOLIO.Models.Entity.ConfigWeb>();
                            // The new column is NOT NULL with DEFAULT 0, so existing rows get 0
                            // before the following updates classify them.
                            SQL_quiry1("alter table configWeb add KeyType int Not NULL DEFAULT 0");
                            SQL_quiry1($"update configWeb set KeyType = {Convert.ToInt32(KeyType.String)} where KeyType= NULL");
                            // Values that look boolean ('0', '1', 'True', 'False') are marked with
                            // the Boolean KeyType, and everything else keeps its earlier type.
                            SQL_quiry1(
                                $"update configWeb set KeyType = {Convert.ToInt32(KeyType.Boolean)} where kevalue='0' Or kevalue='1' Or kevalue='True' Or kevalue='False'");
                            SQL_quiry1($"alter table configWeb add keyGroup nvarchar(128) NULL Default ''");
                            v_ = 88; break;
                        case 86:
                            fsql.Update<ResProducts>().Set(a => a.Tax, (float)GetTaxDbl).Where(a => a.Tax == default).ExecuteAffrows();
                            SQL_quiry1(添加默认值("Products", nameof(ResProducts.Tax), GetTaxDbl.ToString(System.Globalization.CultureInfo.InvariantCulture)));
                            v_ = 87; break;
                        case 85:
                            AddBool(ConfigKey.BlockTotal, default, false);
                            Add(ConfigKey.Block_Message, "", default);
                            v_ = 86; break;
                        case 84:
                            // Adds the Option2 int column with a default of 0.
                            // GetTicketCookDetails sorts by this column when userPrintGroup is
                            // set.
                            SQL_quiry1(TableAddColumn("Products", nameof(ResProducts.Option2), "int", "0"));
                            v_ = 85; break;
                        case 83:
                            AddBool(ConfigKey.ConfigSearchBet, default, false);
                            v_ = 84; break;
                        case 82:
                            Add(ConfigKey.ConfigSearchStart, "", default);
                            Add(ConfigKey.ConfigSearchDb, "", default);
                            Add(ConfigKey.ConfigSearchUid, "", default);
                            Add(ConfigKey.ConfigSearchPwd, "", default);
                            Add(ConfigKey.ConfigSearchCmdText, "", default);
                            v_ = 83; break;
                        case 81:
                            AddInt(ConfigKey.ConfigSearch, 0, default);
                            v_ = 82; break;
                        case 80:
                            AddInt(ConfigKey.History_Pages, 100, default);
                            v_ = 81; break;
                        // Versions 78 and 79 share one body and both continue at 80.
                        case 79:
                        case 78:
                            AddInt(ConfigKey.History_line, 240, default);
                            AddBool(ConfigKey.AlternativeRows, default, false);
                            AddBool(ConfigKey.AlternativeRows_Inverse, default, false);
                            AddBool(ConfigKey.AlternativeRows_White, default, false);
                            v_ = 80; break;
                        // Any version with no case, such as a stored value below 78, returns at
                        // once without writing "Ver".
                        default:
                            return true;


                    }
                }
                catch { v_++; }

                // The version is saved after every step, so an interrupted run resumes from the
                // last finished step instead of repeating earlier ones.
                fsql.Update<ConfigWeb>().Set(a => a.kevalue, v_.ToString()).Where(a => a.keyname == "Ver").ExecuteAffrows(); //更新数据库
                // The next pass uses the stored value rather than v_, so the loop follows what the
                // database actually holds.
                v_ = Convert.ToInt32(GetConfigFromkeyname("Ver"));
            }
            return true;
        }
        #endregion
        #region E_Invoice
        /// <summary>
        /// E_Invoice
        /// </summary>
        /// <returns>true升级，false覆盖</returns>
        public bool 升级E_Invoice()
        {
            // Returns true when the whole E_Invoice structure was synced, and false when only the
            // request/response columns were added or when any step threw. UpdateDB ignores this
            // result.
            try
            {
                long rowNumber = 0;
                try
                {
                    // If counting throws, the table is synced first and counted again. A second
                    // failure reaches the outer catch and returns false.
                    rowNumber = fsql.Select<E_Invoice>().Count();
                }
                catch (Exception)
                {
                    fsql.CodeFirst.SyncStructure<E_Invoice>();
                    rowNumber = fsql.Select<E_Invoice>().Count();
                }

                // Above 5000 rows SyncStructure is not run. Instead each nvarchar(max) column is
                // added one by one through ExecuteNonQuery, which only runs on SQL Server and
                // ignores its own errors, so a column that already exists does not stop the
                // others.
                if (rowNumber > 5000)
                {

                    ExecuteNonQuery(TableAddColumn(nameof(E_Invoice), nameof(E_Invoice.RequestTbai), "nvarchar(max)", ""));
                    ExecuteNonQuery(TableAddColumn(nameof(E_Invoice), nameof(E_Invoice.ResponseTbai), "nvarchar(max)", ""));
                    ExecuteNonQuery(TableAddColumn(nameof(E_Invoice), nameof(E_Invoice.RequestGuatemala), "nvarchar(max)", ""));
                    ExecuteNonQuery(TableAddColumn(nameof(E_Invoice), nameof(E_Invoice.ResponseGuatemala), "nvarchar(max)", ""));
                    ExecuteNonQuery(TableAddColumn(nameof(E_Invoice), nameof(E_Invoice.RequestEcuador), "nvarchar(max)", ""));
                    ExecuteNonQuery(TableAddColumn(nameof(E_Invoice), nameof(E_Invoice.ResponseEcuador), "nvarchar(max)", ""));
                    ExecuteNonQuery(TableAddColumn(nameof(E_Invoice), nameof(E_Invoice.RequestPeru), "nvarchar(max)", ""));
                    ExecuteNonQuery(TableAddColumn(nameof(E_Invoice), nameof(E_Invoice.ResponsePeru), "nvarchar(max)", ""));
                    ExecuteNonQuery(TableAddColumn(nameof(E_Invoice), nameof(E_Invoice.RequestPortugal), "nvarchar(max)", ""));
                    ExecuteNonQuery(TableAddColumn(nameof(E_Invoice), nameof(E_Invoice.ResponsePortugal), "nvarchar(max)", ""));
                    ExecuteNonQuery(TableAddColumn(nameof(E_Invoice), nameof(E_Invoice.RequestPanama), "nvarchar(max)", ""));
                    ExecuteNonQuery(TableAddColumn(nameof(E_Invoice), nameof(E_Invoice.ResponsePanama), "nvarchar(max)", ""));
                    return false;
                }

                // At 5000 rows or fewer, FreeSql brings the whole table in line with the E_Invoice
                // entity.
                fsql.CodeFirst.SyncStructure<E_Invoice>();
                return true;
            }
            catch
            {
                return false;
            }
        }
        #endregion
        #region 新增或修改表
        /// <summary>
        /// 执行SQL语句
        /// </summary>
        /// <param name="query"></param>
        public void ExecuteNonQuery(string query)
        {
            try
            {
                // On any database type other than SqlServer the query is skipped. Every exception
                // is discarded, so the caller gets no sign of success or failure.
                if (fsql.Ado.DataType == FreeSql.DataType.SqlServer)
                    fsql.Ado.ExecuteNonQuery(query);
            }
            catch
            {
            }
        }
        #endregion
        #region 配置表
        /// <summary>
        /// 增加默认设置
        /// </summary>
        /// <param name="keyname"></param>
        /// <param name="kevalue"></param>
        public void Add(ConfigKey keyname, string kevalue = "", string Description = default)
        {
            // A null Description is replaced by the enum's description attribute, so callers can
            // pass default and still store a readable Descr.
            Add(keyname.ToString(), kevalue, Description ?? EnumsTools.DescriptionAttr(keyname));
        }
        public void Add(string keyname, string kevalue, string Descr)
        {
            // The key, value and description go in as parameters, and KeyType is written into the
            // SQL as an integer. The IF NOT EXISTS guard makes repeated calls insert at most once
            // and leaves an existing value untouched.
            SQL_quiry1($"if not exists(select * from configWeb where keyname= @keyname) INSERT INTO configWeb (keyname,kevalue,Descr,KeyType) VALUES (@keyname,@kevalue,@Descr,{Convert.ToInt32(KeyType.String)});",
                new { keyname = keyname ?? "", kevalue = kevalue ?? "", Descr = Descr ?? "" });
        }
        /// <summary>
        /// 增加默认设置
        /// </summary>
        /// <param name="keyname"></param>
        /// <param name="kevalue"></param>
        public void AddInt(ConfigKey keyname, int kevalue, string Description = default)
        {
            AddInt(keyname.ToString(), kevalue, Description ?? EnumsTools.DescriptionAttr(keyname));
        }
        public void AddInt(string keyname, int kevalue, string Description)
        {
            // Same insert-if-missing pattern as Add, but the integer is stored as its string form
            // and KeyType is set to Number. Example: 500 is stored as "500".
            SQL_quiry1($"if not exists(select * from configWeb where keyname= @keyname) INSERT INTO configWeb (keyname,kevalue,Descr,KeyType) VALUES (@keyname,@kevalue,@Descr,{Convert.ToInt32(KeyType.Number)});",
                new { keyname = keyname ?? "", kevalue = kevalue.ToString(), Descr = Description ?? "" });
        }
        /// <summary>
        /// 增加默认设置
        /// </summary>
        /// <param name="keyname"></param>
        /// <param name="kevalue"></param>
        public void AddBool(ConfigKey keyname, string Descr = default, bool kevalue = false)
        {
            // Argument order differs from the string overload (keyname, value, description). Here
            // it is (key, description, value), so calls such as AddBool(key, default, true) mean
            // "no description, value true".
            AddBool(keyname.ToString(), kevalue, Descr ?? EnumsTools.DescriptionAttr(keyname));
        }
        public void SetBool(ConfigKey keyname, bool kevalue = false)
        {
            // Writes lowercase "true" or "false" into an existing row only. A key that is not in
            // configWeb gets no row, and nothing is reported.
            fsql.Update<ConfigWeb>().Set(a => a.kevalue, kevalue ? "true" : "false").Where(a => a.keyname == keyname.ToString()).ExecuteAffrows();
        }
        public void AddBool(string keyname, bool kevalue, string Description)
        {
            // Booleans are stored as the lowercase strings "true" and "false", with KeyType
            // Boolean.
            SQL_quiry1($"if not exists(select * from configWeb where keyname= @keyname) INSERT INTO configWeb (keyname,kevalue,Descr,KeyType) VALUES (@keyname,@kevalue,@Descr,{Convert.ToInt32(KeyType.Boolean)});",
                new { keyname = keyname ?? "", kevalue = kevalue ? "true" : "false", Descr = Description ?? "" });
        }
        /// <summary>
        /// 添加一个设置
        /// </summary>
        /// <param name="字段"></param>
        /// <param name="默认值"></param>
        /// <param name="描述"></param>
        /// <param name="仅数字"></param>
        /// <param name="仅文本"></param>
        /// <param name="表"></param>
        /// <param name="connectionString"></param>
        public void 添加一个设置(string 字段, string 默认值, string 描述, bool 仅数字 = false, bool 仅文本 = false, string 表 = "configWeb", string connectionString = default)
        {
            // The bitOnly column is null when 仅文本 is set (even if 仅数字 is also set), 0 when only
            // 仅数字 is set, and 1 otherwise. The table name is written into the SQL text, while the
            // values go in as parameters.
            SQL_quiry1(
            $"if not exists(select * from {表} where keyname= @keyname) INSERT INTO {表} (keyname, kevalue, Descr,bitOnly) VALUES (@keyname,@kevalue,@Descr,{(仅文本 ? "null" : (仅数字 ? "0" : "1"))});",
            new { keyname = 字段 ?? "", kevalue = 默认值 ?? "", Descr = 描述 ?? "" }
            );
        }
        #endregion
        #region 版本控制
        public void UpVer(int ver)
        {
            // Writes "Ver" the same way UpdateDB does after each step, so the next UpdateDB run
            // starts from this version.
            fsql.Update<ConfigWeb>().Set(a => a.kevalue, ver.ToString()).Where(a => a.keyname == "Ver").ExecuteAffrows();
        }

        public string SQL_quiry1(string Sql_str)
        {
            try
            {
                // ExecuteScalar returns the first column of the first row. INSERT and UPDATE
                // statements return no row, so their result is null, and callers in this file
                // ignore it.
                return fsql.Ado.ExecuteScalar(Sql_str)?.ToString();
            }
            catch (Exception ex)
            {
                // Errors are written to the console and turned into a null result, so a failed
                // statement never throws to the caller.
                Console.WriteLine("执行SQL_quiry1出错: " + ex.ToString());
                return default;
            }
        }

        private string SQL_quiry1(string Sql_str, object parms)
        {
            try
            {
                // Same as the public overload, but the values travel as named parameters (@keyname
                // and so on) taken from the properties of parms.
                return fsql.Ado.ExecuteScalar(Sql_str, parms)?.ToString();
            }
            catch (Exception ex)
            {
                Console.WriteLine("执行SQL_quiry1出错: " + ex.ToString());
                return default;
            }
        }
        #endregion
        #region 密钥
        /// <summary>
        /// 移除配置字段
        /// </summary>
        /// <param name="keyname"></param>
        public void DeleteConfigKey(ConfigKey keyname) =>
fsql.Delete<ConfigWeb>().Where(a => a.keyname == keyname.ToString()).ExecuteAffrows();
        /// <summary>
        /// 返回版本号 缺省为个人版.
        /// </summary>
        /// <param name="km800mile"></param>
        /// <param name="ExpiredDateStr"></param>
        /// <returns></returns>
        public string checkVer(string km800mile, string ExpiredDateStr)
        {

            // Codes "101" and "103" ensure that ExpiredDateStr and the four Onlyonepc keys exist,
            // while "102" ensures only the Onlyonepc keys. Every other code, including null,
            // deletes all five keys and returns the base edition name.
            switch (km800mile)
            {
                case "101":
                    // With no value given, the key is inserted with an empty string, and only when
                    // it is missing.
                    Add(ConfigKey.ExpiredDateStr);
                    AddBool(ConfigKey.Onlyonepc, default, default);
                    AddBool(ConfigKey.Onlyonepc_debug, default, default);
                    AddBool(ConfigKey.Onlyonepc_test, default, default);
                    AddBool(ConfigKey.Onlyonepc_ing, default, default);
                    return $"基本版 {ExpiredDateStr}";
                case "102":
                    AddBool(ConfigKey.Onlyonepc, default, default);
                    AddBool(ConfigKey.Onlyonepc_debug, default, default);
                    AddBool(ConfigKey.Onlyonepc_test, default, default);
                    AddBool(ConfigKey.Onlyonepc_ing, default, default);
                    return $"功能版 {ExpiredDateStr}";
                case "103":
                    Add(ConfigKey.ExpiredDateStr);
                    AddBool(ConfigKey.Onlyonepc, default, default);
                    AddBool(ConfigKey.Onlyonepc_debug, default, default);
                    AddBool(ConfigKey.Onlyonepc_test, default, default);
                    AddBool(ConfigKey.Onlyonepc_ing, default, default);
                    return $"专业版 {ExpiredDateStr}";
                default:
                    DeleteConfigKey(ConfigKey.ExpiredDateStr);
                    DeleteConfigKey(ConfigKey.Onlyonepc);
                    DeleteConfigKey(ConfigKey.Onlyonepc_debug);
                    DeleteConfigKey(ConfigKey.Onlyonepc_test);
                    DeleteConfigKey(ConfigKey.Onlyonepc_ing);
                    return "个人版";
            }
        }
        #endregion
        #region Users表

        /// <summary>
        /// 随机获取密码
        /// </summary>
        /// <param name="length">位数</param>
        /// <returns></returns>
        public static string RandomPassword(int length)
        {
            // Builds the password one character at a time, with each character drawn from the
            // cryptographic generator.
            var Pwd = "";
            string[] strArray = new string[] { "0", "1", "2", "3", "4", "5", "6", "7", "8", "9", "A", "B", "C", "D", "E", "N", "G", "H", "J", "K", "L", "M", "N", "P", "Q", "R", "S", "T", "U", "V", "W", "X", "Y", "Z", "a", "b", "c", "d", "e", "f", "g", "h", "i", "j", "k", "l", "m", "n", "o", "p", "q", "r", "s", "t", "u", "v", "w", "x", "y", "z" };
            using var rand = new System.Security.Cryptography.RNGCryptoServiceProvider();
            var buffer = new byte[4];
            for (int i = 0; i < length; i++)
            {
                rand.GetBytes(buffer);
                // Four random bytes form a uint that is reduced modulo the array length to pick an
                // index. Example: a value of 123 with 60 entries gives index 3, the character "3".
                // A length of 0 or less returns "".
                var temp = (int)(BitConverter.ToUInt32(buffer, 0) % (uint)strArray.Length);
                Pwd = Pwd + strArray[temp];
            }
            return Pwd;
        }
        /// <summary>
        /// 删除用户
        /// </summary>
        /// <param name="ID"></param>
        /// <returns></returns>
        public long DeleteUser(int ID) => fsql.Delete<ConfigLite>().Where(a => a.EmployeeID == ID).ExecuteAffrows();

        /// <summary>
        /// 增加用户
        /// </summary>
        /// <param name="item"></param>
        /// <returns></returns>
        public long AddUser(ConfigLite item) => fsql.Insert<ConfigLite>().AppendData(item).ExecuteAffrows();
        /// <summary>
        /// 修改用户
        /// </summary>
        /// <param name="item"></param>
        /// <returns></returns>
        public long EditUser(ConfigLite item) => fsql.Update<ConfigLite>().SetSource(item).ExecuteAffrows();
        /// <summary>
        /// Performs the same full-row update as EditUser.
        /// </summary>
        public long UpdateUser(ConfigLite item) => fsql.Update<ConfigLite>().SetSource(item).ExecuteAffrows();
        /// <summary>
        /// 更改用户密码
        /// </summary>
        /// <param name="ID"></param>
        /// <param name="UserPW"></param>
        /// <returns></returns>
        public long UpdateUser(int ID, string UserPW) => fsql.Update<ConfigLite>().Set(a => a.UserPW, UserPW).Where(a => a.EmployeeID == ID).ExecuteAffrows();
        /// <summary>
        /// 返回第一个可配置账号
        /// </summary>
        /// <returns></returns>
        public ConfigLite GetTop1User()
        {
            // The lowest EmployeeID among users that are not hidden.
            return fsql.Select<ConfigLite>().Where(a => a.User_hide == false).OrderBy(a => a.EmployeeID).First();
        }
        /// <summary>
        /// 返回用户表
        /// </summary>
        /// <returns></returns>
        public List<ConfigLite> GetUser() => fsql.Select<ConfigLite>().Where(a => a.User_hide == false).OrderBy(a => a.EmployeeID).ToList();
        /// <summary>
        /// 返回用户名和ID
        /// </summary>
        /// <returns></returns>
        public List<ConfigNameOnly> GetUserNameOnly() => fsql.Select<ConfigNameOnly>().Where(a => a.User_hide == false).OrderBy(a => a.EmployeeID).ToList();
        /// <summary>
        /// 返回用户表
        /// </summary>
        /// <returns></returns>
        public List<ConfigNameRes> GetUserRes() => fsql.Select<ConfigNameRes>().Where(a => a.User_hide == false).OrderBy(a => a.EmployeeID).ToList();
        /// <summary>
        /// Updates every column from item, including UserPW.
        /// </summary>
        public long UpdateUserRes(ConfigNameRes item) => fsql.Update<ConfigNameRes>().SetSource(item).ExecuteAffrows();
        /// <summary>
        /// Same update as UpdateUserRes, but UserPW is left out, so the stored password does not
        /// change.
        /// </summary>
        public long UpdateUserResIgnorePassword(ConfigNameRes item) => fsql.Update<ConfigNameRes>().SetSource(item).IgnoreColumns(a => a.UserPW).ExecuteAffrows();



        /// <summary>
        /// 登录
        /// </summary>
        /// <param name="UserName"></param>
        /// <param name="UserPW"></param>
        public ConfigNameRes Login(string UserName, string UserPW) => fsql.Select<ConfigNameRes>().Where(a => a.User_hide == false && a.UserID == UserName && a.UserPW == UserPW).First();
        /// <summary>
        /// 返回第一个数据库管理员的密码 
        /// </summary>
        /// <returns></returns>
        public string GetFirstP()
        {
            // Takes the UserPW of a non-hidden user with ConfigK set and a non-blank password.
            // With no OrderBy, which row counts as first is left to the database.
            var s = fsql.Select<ConfigNameRes>().Where(a => a.User_hide == false && a.ConfigK == true && !string.IsNullOrWhiteSpace(a.UserPW)).First(a => a.UserPW);
            // Blank means no such user was found, so nothing is decrypted.
            if (string.IsNullOrWhiteSpace(s))
                return default;
            try
            {
                // The stored value is AES-decrypted. If decryption throws, the method returns null
                // instead of the stored text.
                return DORVOLIO.Model.EncryptTools.CryptAES.DecryptByAES(s);
            }
            catch (Exception)
            {
                return default;
            }
        }

        #endregion

        /// <summary>
        /// Carries a quantity change for one order line, with the earlier quantity in QuantityOrg.
        /// </summary>
        public class AddOrderQty
        {
            public string UserCode { get; set; }
            public int OrderID { get; set; }
            public int Quantity { get; set; }
            public int QuantityOrg { get; set; }
            public int UcOrderCtrlID { get; set; }
            [DisplayName("单价")]
            public decimal? UnitPrice { get; set; }
            [DisplayName("备注")]
            [JsonProperty]
            public string Remark { get; set; }
        }

        /// <summary>
        /// Groups an order header with its menu rows, its detail rows and a total.
        /// </summary>
        public class NewOrdersPack
        {
            public int OrderID { get; set; }
            public List<ResOrdersMenu> OrdersMenu { get; set; }
            public List<ResOrdersDto> OrderDetalis { get; set; }
            public decimal Total { get; set; }
            public ResOrders Order { get; set; }
        }

        public class orderdetailsDto
        {
            public string Action { get; set; }
            public decimal Subtotal { get; set; }
            public int? ForceQuantity { get; set; }
        }

        /// <summary>
        /// Filters for order lists and reports. Status defaults to "已结账" and OrderDate2 to an empty
        /// string.
        /// </summary>
        public class OrdersOptions
        {
            public bool IsOrderListOnlyApp { get; set; }
            public bool IsReportHistory { get; set; }
            public bool IsReportMounth { get; set; }
            public bool IsReportHistoryByDay { get; set; }
            public DateTime? OrderDate1 { get; set; }
            public string Status { get; set; } = "已结账";
            public string OrderDate2 { get; set; } = "";
        }

        /// <summary>
        /// Options for printing one order. MiniFace starts at 100.
        /// </summary>
        public class PrintOptions
        {
            public int OrderID { get; set; }
            public string PaymentType { get; set; }
            public string ShipType { get; set; }
            public string Remark { get; set; }
            public string InvoiceInfo { get; set; }
            public string Head { get; set; }
            public string Head2 { get; set; }
            public string CompanyName2 { get; set; }
            public ResCustomersLite CustomerInfo { get; set; }
            public bool PrnTicketFootNvLogo { get; set; }
            public int MiniFace { get; set; } = 100;
        }

        /// <summary>
        /// Holds a text result plus the print commands that go with it.
        /// </summary>
        public class PrintRelust
        {
            public List<PrintCommand> Commands { get; set; } = new List<PrintCommand>();
            public PrintRelust(string result)
            {
                Result = result;
                // Commands is already set by its initializer, and the constructor sets it again,
                // so every new instance starts with an empty list.
                Commands = new List<PrintCommand>();
            }
            public void AddCommand(PrintCommand command)
            {
                Commands.Add(command);
            }
            public void AddCommands(List<PrintCommand> commands)
            {
                // A null list is ignored, so callers can pass a missing command list without
                // checking it first.
                if (commands != null)
                {
                    Commands.AddRange(commands);
                }
            }
            public string Result { get; set; }
        }

        public partial class PrintCommand
        {
            public PrintCommand()
            {
            }
            public PrintCommand(string preview)
            {
                Printer = preview;
            }
            public PrintCommand(string printer, string command)
            {
                Printer = printer;
                Command = command;
            }
            public PrintCommand(string printer, string command, string message)
            {
                Printer = printer;
                Command = command;
                Message = message;
            }
            /// <summary>
            /// Left out of Newtonsoft JSON, so Preview is never serialized along with the command.
            /// </summary>
            [JsonIgnore]
            public string Preview { get; set; }
        }

    }
}
