/*
 * Data access and settings helpers for the restaurant service, built on the FreeSql instance fsql.
 * It covers category CRUD, clearing orders, cloud print setup and the configWeb key/value
 * settings. Settings are read through cfgs, which holds the whole table as a JObject loaded by
 * loadCfg, and GetConfig, GetConfigBool and GetConfigInt all go through GetConfigBase on that
 * cache. When a stored value cannot be read as a bool or int, the typed getters rewrite the
 * database row and merge the corrected value into the cached JObject, so later reads see it
 * without a reload. The remaining helpers return SQL Server schema statements as strings and
 * decrypt AES text.
 */
using DORVOLIO.EnumsRes;
using DORVOLIO.Models.Dto;
using DORVOLIO.Models.Entity;
using DORVOLIO.Models.Restaurant;
using DORVOLIO.Services;
using FreeSql;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System;
using System.Collections.Generic;
using System.Data;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.Text;
using System.Threading.Tasks;

namespace DORVOLIO.Restaurant
{
    public partial class Rservice
    {
        /// <summary>
        /// Runs a count query on every read; nothing is cached.
        /// </summary>
        public long CategorieCount { get =>  (fsql.Select<ResCategories>().Count()); }

        public bool 清空非服务中单据()
        {
            // Order IDs are collected before anything is deleted so their detail rows can be
            // removed first; once the orders are deleted this query would find no IDs.
            var ids = fsql.Select<ResAppOrders>().Where(a => a.Status != OrderStatus.服务中).ToList(a => a.OrderID);
            var deletedDetails = fsql.Delete<ResAppOrderDetails>().Where(a => ids.Contains(a.OrderID.Value)).ExecuteAffrows();
            var deletedOrders = fsql.Delete<ResAppOrders>().Where(a => a.Status != OrderStatus.服务中).ExecuteAffrows();
            // True when either delete touched at least one row, false when there was nothing to
            // clear.
            return (deletedDetails > 0 || deletedOrders > 0);
        }
        
        public List<ResCategories> LoadCategories()
        {
            // Sorting is layered: PrintGroup first when that flag is on, then CategoryName when
            // the second flag is on, otherwise CategoryID. Exactly one of the last two applies, so
            // with both flags off the list is sorted by CategoryID alone.
            var selection = fsql.Select<ResCategories>().OrderByIf(GetConfigBool(ConfigKey.菜品显示收集打印机顺序), a=>a.PrintGroup)
                .OrderByIf(GetConfigBool(ConfigKey.菜品显示名称的拼音排序), a => a.CategoryName)
                .OrderByIf(!GetConfigBool(ConfigKey.菜品显示名称的拼音排序), a => a.CategoryID)
                ;
            return selection.ToList();
        }

        public long DeleteCategories(int CategoryID)
        {
            // Returns the affected row count, which is 0 when no category has that ID.
            return fsql.Delete<ResCategories>().Where(a => a.CategoryID == CategoryID).ExecuteAffrows();
        }

        public long AddCategories(ResCategories item)
        {
            return fsql.Insert(item).ExecuteAffrows();
        }

        public long EditCategories(ResCategories item)
        {
            // SetSource finds the row by the item's primary key and writes all of its mapped
            // columns.
            return fsql.Update<ResCategories>().SetSource(item).ExecuteAffrows();
        }


        public async Task InitCloudPrintService()
        {
            // Awaited by LazyCloudPrint while CloudPrint is null. CloudPrint is assigned only when
            // a 银豹云打印机序列号 value is configured, so without one it stays null.
            await Task.Delay(500);
            // 云端打印
            if (!string.IsNullOrWhiteSpace(GetConfig(ConfigKey.银豹云打印机序列号)))
            {
                CloudPrint = new CloudPrintService(null, GetConfig(ConfigKey.银豹Saas打印地址), null, false);
            }
        }

        public void LazyInit()
        {
            // Copies printer names from the cached settings into static fields on G. Later changes
            // to settings reach G only when this runs again.
            G.CFG_Printer = GetConfig(ConfigKey.Printer);
            G.CFG_PrinterCook = GetConfig(ConfigKey.PrinterCook);
            G.CFG_PrinterCookII = GetConfig(ConfigKey.PrinterCookII);
            G.CFG_PrinterBar = GetConfig(ConfigKey.PrinterBar);
            G.CFG_PrinterInvoice = GetConfig(ConfigKey.PrinterInvoice);
        }

        public async Task LazyCloudPrint(string prnData)
        {
            // Frames the payload as ‰prn‰, the serial, ‰, the data, then ‰end. For example, serial
            // S1 and data ABC give ‰prn‰S1‰ABC‰end.
            prnData = $@"‰prn‰" + GetConfig(ConfigKey.银豹云打印机序列号) + "‰" + prnData + "‰end";
            if(CloudPrint == null)
            {
                await InitCloudPrintService() ;
            } 
            // The null-conditional call drops the print without error when initialization created
            // no service.
            CloudPrint?.Lazy打印(prnData);
        }


        public JObject cfgs
        {
            get 
            { 
                // _cfgs is null only before the first load or after a reload request. Once it is
                // set, this getter returns it with no age check, so the one-minute refresh in
                // loadCfg happens only when loadCfg is called directly.
                return _cfgs ?? loadCfg(); 
            }
        }

        public JObject loadCfg(bool reload =false)
        {
            // Passing reload clears both the timestamp and the cache, which forces a fresh read
            // below.
            if (reload)
            {
                lasttime = null;
                _cfgs = null;
            }
            // On first use lasttime becomes now, so only the null check can trigger the load.
            // Example: after a load at time t, a call at t+30s returns the cache and a call at
            // t+65s rereads the table.
            lasttime = lasttime ?? DateTime.Now;
            if(_cfgs==null || DateTime.Now>lasttime.Value.AddMinutes(1))
            {
                Debug.WriteLine("读取设置");
                _cfgs = LoadCfgs2Json();
                lasttime = DateTime.Now;
            }
            else
            {
                Debug.WriteLine("读取设置缓存");
            }
            
            return _cfgs;
        }

        /// <summary>
        /// Parses the string form with en-US rules and NumberStyles.Any, so text such as "1,234.5",
        /// "$5" or "(3)" counts as numeric, while null, DBNull and empty text do not.
        /// </summary>
        public static bool IsNumeric(object anyObject)
        {
            try
            {
                if (anyObject == null || anyObject is DBNull)
                {
                    return false;
                }
                string s = anyObject.ToString();
                if (s.Length > 0)
                {
                    double t = 0;
                    var us = new System.Globalization.CultureInfo("en-US", true);
                    if (double.TryParse(s, System.Globalization.NumberStyles.Any, us.NumberFormat, out t))
                    {
                        return true;
                    }
                }
            }
            catch (Exception)
            {
                return false;
            }

            return false;
        }

        /// <summary>
        /// 以true/false的值形式获取
        /// </summary>
        /// <param name="key"></param>
        /// <returns></returns>
        public bool GetConfigBool( DORVOLIO.EnumsRes.ConfigKey key)
        {
            return GetConfigBool(key.ToString());
        }
        public bool GetConfigBool(string keyname)
        {
            var value = GetConfigBase(keyname);
            if (value != null)
            {
                try
                {
                    // Values loaded by LoadCfgs2Json are strings, so this succeeds for text like
                    // "True" or "false". Text such as "1" fails to convert and falls into the
                    // repair path.
                    return value.ToObject<bool>();
                }
                catch
                {
                    // Only "1" becomes true and any other text becomes false. The normalized
                    // "True" or "False" is written back to the row and merged into the cache;
                    // _cfgs is non-null here because GetConfigBase went through cfgs.
                    var strvalue = value.ToObject<string>();
                    var boolValue = (strvalue == "1");
                    SetConfig(keyname, boolValue.ToString());

                    JObject jObj = new JObject();
                    jObj.Add(new JProperty(keyname, boolValue.ToString()));
                    _cfgs.Merge(jObj);

                    return boolValue;
                }
            }
            // A missing key reads as false.
            return false;
        }

        public int GetConfigInt(ConfigKey key, int defaultValue = 0)
        {
            return GetConfigInt(key.ToString(),defaultValue,key);
        }
        public int GetConfigInt(string keyname, int defaultValue = 0, ConfigKey? key = null)
        {
            // A missing key returns defaultValue. Text that fails the numeric test or the int
            // conversion is replaced in both the database and the cache by ConfigStringToInt.
            var value = GetConfigBase(keyname);
            if (value != null)
            {
                if (IsNumeric(value))
                {
                    try
                    {
                        // Text like "3.5" passes IsNumeric but fails conversion to int, so it also
                        // takes the repair path.
                        return value.ToObject<int>();
                    }
                    catch
                    {
                        return ConfigStringToInt(keyname, defaultValue, key, value);
                    }
                }
                else
                {
                    return ConfigStringToInt(keyname, defaultValue, key, value);
                }

            }
            return defaultValue;
        }

        public void UpdateConfigInt(ConfigKey key)
        {
            // Sets KeyType to 数字 for the row whose keyname equals the enum name.
            var sql = $@"update configWeb set KeyType={(int)ValueFormatType.数字} where keyname= '{key.ToString()}';";
            SQL_quiry1(sql);
        }

        private int ConfigStringToInt(string keyname, int defaultValue, ConfigKey? key, JToken value)
        {
            // Only the exact text "false" maps to 0; anything else becomes defaultValue. Example:
            // "abc" with default 5 gives 5. The row is deleted and then re-added through AddInt,
            // using the enum overload when a ConfigKey was supplied.
            var intValue = (value).ToString() == "false" ? 0 : defaultValue;
            DelSetting(keyname);
            if (key == null)
            {
                AddInt(keyname, intValue, keyname);
            }
            else
            {
                AddInt(key.Value, intValue, null);
            }

            JObject jObj = new JObject();
            jObj.Add(new JProperty(keyname, intValue.ToString()));
            // Merging into the cache lets the next read return the int text without rewriting the
            // row again.
            _cfgs.Merge(jObj);

            return intValue;
        }

        public void DelSetting(string keyname)
        {
            var sql = "delete from configWeb where keyname= @keyname;";
            fsql.Ado.ExecuteNonQuery(sql, new { keyname });
        }
        public string GetConfig(ConfigKey key)
        {
            return GetConfig(key.ToString());
        }

        public JToken GetConfigBase(string keyname)
        {
            // Removes every "T_" occurrence, not just a prefix, so "T_Printer" and "Printer" read
            // the same entry.
            keyname = keyname.Replace("T_", "");
            if (cfgs.ContainsKey(keyname))
            {
                return cfgs.GetValue(keyname);
            }
            return null;
        }

        public string GetConfig(string item)
        {
            // A missing key and a null value both come back as an empty string.
            return GetConfigBase(item)?.ToObject<string>() ?? "";
        }


        public List<ConfigWeb> LoadConfigs(string search=null)
        {
            // Hides rows with an empty Descr and the two listed key names. A search term matches
            // description, value or key name and sorts by Descr; with no term the rows are sorted
            // by ID.
            var selection = fsql.Select<ConfigWeb>().Where(a=>a.Descr!=""&&a.keyname!="km800"&& a.keyname != "ExpiredDate")
                .WhereIf(!string.IsNullOrWhiteSpace(search)&&search.Length>0,a=>a.Descr.Contains(search)||a.kevalue.Contains(search)||a.keyname.Contains(search)).OrderByIf(!string.IsNullOrWhiteSpace(search), a => a.Descr)
                .OrderByIf(string.IsNullOrWhiteSpace(search), a => a.ID)
                ;
            return selection.ToList();
        }

        public List<ConfigWebApp> LoadConfigsApp(string search = null)
        {
            // Uses the same filters and ordering as LoadConfigs, applied to ConfigWebApp.
            var selection = fsql.Select<ConfigWebApp>().Where(a => a.Descr != "" && a.keyname != "km800" && a.keyname != "ExpiredDate")
                .WhereIf(!string.IsNullOrWhiteSpace(search) && search.Length > 0, a => a.Descr.Contains(search) || a.kevalue.Contains(search) || a.keyname.Contains(search)).OrderByIf(!string.IsNullOrWhiteSpace(search), a => a.Descr)
                .OrderByIf(string.IsNullOrWhiteSpace(search), a => a.ID)
                ;
            return selection.ToList();
        }


        public List<ConfigWebApp> ConfigSearch(List<ConfigWebApp> items, int? categoryID, string SearchText = null)
        {
            // This early return hands back the caller's own list instance; every other path builds
            // a new list.
            if (string.IsNullOrWhiteSpace(SearchText)  && categoryID==null)
            {
                return items;
            }
            var list = new List<ConfigWebApp>();
            list.AddRange(items);
            var selection = list.AsEnumerable();
            if (!string.IsNullOrWhiteSpace(SearchText))
            {
                // Null fields are replaced with empty strings before ContainsPlus is called on
                // them.
                selection = selection.Where(a => (a.Descr ?? "").ContainsPlus(SearchText,StringComparison.OrdinalIgnoreCase) || (a.keyname ?? "").ContainsPlus(SearchText, StringComparison.OrdinalIgnoreCase) || (a.kevalue ?? "").ContainsPlus(SearchText, StringComparison.OrdinalIgnoreCase));
            }

            return selection.ToList();
        }

        public List<ConfigWebLite> LoadConfigsLite()
        {
            var selection = fsql.Select<ConfigWebLite>();
            return selection.ToList();
        }

        public JObject LoadCfgs2Json()
        {
            var items = LoadConfigsLite();
            JObject jObj = new JObject();
            foreach (var item in items)
            {
                // JObject.Add throws on a duplicate property name, so two rows with the same
                // keyname make the whole load fail.
                jObj.Add(new JProperty(item.keyname, item.kevalue));
            }
            return jObj;
        }

        public long DeleteConfig(int ID)
        {
            return fsql.Delete<ConfigWeb>().Where(a => a.ID == ID).ExecuteAffrows();
        }

        public long AddConfig(ConfigWeb item)
        {
            return fsql.Insert(item).ExecuteAffrows();
        }

        public long EditConfig(ConfigWeb item)
        {
            return fsql.Update<ConfigWeb>().SetSource(item).ExecuteAffrows();
        }
        /// <summary>
        /// 仅更新value
        /// </summary>
        /// <param name="item"></param>
        /// <returns></returns>
        public long UpdateConfig(ConfigWeb item)
        {
            // UpdateColumns limits the write to kevalue; the row is found by the item's primary
            // key and its other properties are ignored.
            return fsql.Update<ConfigWeb>().SetSource(item).UpdateColumns(a=>new { a.kevalue }).ExecuteAffrows();
        }
        /// <summary>
        /// 仅更新value
        /// </summary>
        /// <param name="item"></param>
        /// <returns></returns>
        public long UpdateConfig(ConfigWebApp item)
        {
            return fsql.Update<ConfigWebApp>().SetSource(item).UpdateColumns(a => new { a.kevalue }).ExecuteAffrows();
        }

        public ConfigWebApp GetConfig(List<ConfigWebApp> items, ConfigKey key)
        {
            // Returns null when no entry has that key name.
            return items.Where(a => a.keyname == key.ToString()).FirstOrDefault();
        }

        /// <summary>
        /// 仅更新kevalue 
        /// </summary>
        /// <param name="keyname"></param>
        /// <param name="kevalue"></param>
        /// <returns></returns>
        public long UpdateConfig(string keyname, string kevalue)
        {
            // Matches by keyname rather than by primary key, so every row with that name is
            // updated. Returns 0 and inserts nothing when no row exists.
            return fsql.Update<ConfigWeb>().Set(a => a.kevalue, kevalue).Where(a => a.keyname == keyname).ExecuteAffrows();
        }

        public string GetConfigFromkeyname(string keyname)
        {
            var list = fsql.Select<ConfigWebLite>().Where(a => a.keyname == keyname).Take(1).ToList(a => a.kevalue);
            // Reads straight from the database and skips the cache. Unlike GetConfig, it returns
            // null rather than "" for a missing key.
            return list.Any() ? list.First() : null;
        }

        public int SetConfig(string keyname,string kevalue)
        {
            // Does not touch _cfgs, so cached reads keep the old value until a reload;
            // GetConfigBool merges into the cache itself after calling this.
            return fsql.Update<ConfigWebLite>().Set(a => a.kevalue, kevalue).Where(a => a.keyname == keyname).ExecuteAffrows();
        }
        public int SetConfig(ConfigKey key,string kevalue)
        {
            return SetConfig(key.ToString(),kevalue);
        }


        public string 添加默认值(string tablename, string columnsName, string defaultValue)
        {
            return TableColumnSetDefaultValue(tablename, columnsName, defaultValue);
        }
        public string TableColumnSetDefaultValue(string tablename, string columnsName, string defaultValue)
        {
            // Builds the statement without running it. A default is added only when the column has
            // none, and brackets are trimmed from tablename for the catalog lookup but kept in the
            // ALTER. Example: "[Orders]" looks up N'Orders' and alters [Orders].
            var st = $@"IF NOT EXISTS (SELECT name FROM sysobjects WHERE id = ( SELECT syscolumns.cdefault FROM sysobjects 
                    INNER JOIN syscolumns ON sysobjects.Id = syscolumns.Id
                        WHERE sysobjects.name = N'{tablename.TrimStart('[').TrimEnd(']')}' AND syscolumns.name = N'{columnsName}' ) )
                     ALTER TABLE {tablename}  ADD  DEFAULT (('{defaultValue}')) FOR[{columnsName}];";
            return st;
        }
        public string TableAddColumn(string tablename, string columnsName, string datatype, string defaultValue = "")
        {
            // Adds the column only if it is absent. An empty defaultValue leaves out the DEFAULT
            // clause; any other value is inserted as given, so string literals must carry their
            // own quotes.
            var sql = $@"IF NOT EXISTS ( SELECT syscolumns.name FROM sysobjects 
                    INNER JOIN syscolumns ON sysobjects.Id = syscolumns.Id
                        WHERE sysobjects.name = N'{tablename.TrimStart('[').TrimEnd(']')}' AND syscolumns.name = N'{columnsName}' )
                     ALTER TABLE {tablename}  ADD {columnsName} {datatype} {(string.IsNullOrEmpty(defaultValue) ? "" : "DEFAULT " + defaultValue)};";
            return sql;
        }

        /// <summary>
        /// 与发布版本号对应
        /// </summary>
        /// <returns></returns>
        public static string PP2012
        {
            get
            {
                return DecryptByAES("");
            }
        }
        public static string PP2011
        {
            get
            {
                return DecryptByAES("");
            }
        }

        public static string PP2000
        {
            get
            {
                return DecryptByAES("");
            }
        }


        /// <summary>
        /// AES解密
        /// </summary>
        /// <param name="input">待解密的字符串</param>
        /// <returns></returns>
        public static string DecryptByAES(string input)
        {
            // Blank input is returned as is, without any decryption.
            if (string.IsNullOrWhiteSpace(input))
            {
                return input;
            }

            // The input must be Base64, otherwise Convert.FromBase64String throws.
            byte[] clearBytes = Convert.FromBase64String(input);

            using (Aes aes = Aes.Create())
            {
                aes.Mode = CipherMode.CBC;
                aes.Padding = PaddingMode.PKCS7;
                aes.FeedbackSize = 128;

                // The key and IV are the UTF-8 bytes of Decrypt_Key and Decrypt_AES_IV. Their byte
                // lengths must suit AES (16, 24 or 32 for the key, 16 for the IV), or these
                // setters throw.
                aes.Key = Encoding.UTF8.GetBytes(Decrypt_Key);
                aes.IV = Encoding.UTF8.GetBytes(Decrypt_AES_IV);
                ICryptoTransform transform = aes.CreateDecryptor(aes.Key, aes.IV);
                // The decrypted bytes are read back as text through StreamReader.
                using (MemoryStream ms = new MemoryStream(clearBytes))
                    using (CryptoStream cs = new CryptoStream(ms, transform, CryptoStreamMode.Read))
                        using (StreamReader sr = new StreamReader(cs))
                        return sr.ReadToEnd();
            }
        }

        public List<CusGroupName> GetCusGroupInit()
        {
            // Excludes empty group names and the 隐藏 group.
            return fsql.Select<CusGroupName>().Where(a => a.CusGroupname != "" && a.CusGroupname != "隐藏").ToList();
        }

        public void Init导航关系()
        {
            // Builds a select for each type without running it; nothing is fetched because no
            // ToList or similar call follows.
            fsql.Select<object>().AsType(typeof(ResCustomersLite));
            fsql.Select<object>().AsType(typeof(ResCustomersDto));
            fsql.Select<object>().AsType(typeof(CustomerGroupDto));
        }

    }
}
