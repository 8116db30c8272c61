/*
 * Turns product lists into catalogue rows and back. ImportFormText parses plain-text lines into
 * ProductsImportRes records with a code, name, price and the category from the latest heading
 * line. ImportProducts takes such records and removes duplicates, then can back up and empty the
 * catalogue. It stages the records in a uniquely named table, joins them against existing
 * products, creates missing categories, updates matched products when asked and inserts the rest,
 * row by row or by bulk copy depending on BulkCopy. Progress text, error text and the four
 * counters are instance state, reset at the start of each import and filled in by the private
 * helpers; ExportProducts reads the catalogue back into the same record shape.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using System.Windows;
using System.Drawing.Imaging;
using System.IO;
using System.Drawing.Printing;
using System.ComponentModel;
using System.IO.Ports;
using System.Security.Cryptography.X509Certificates;
using DORVOLIO.Models;
using System.Net.Http;
using Newtonsoft.Json;
using DORVOLIO.Models.Dto;
using DORVOLIO.Models.Entity;
using DORVOLIO.Models.Restaurant;
using DORVOLIO.Restaurant;
using FreeSql.DataAnnotations;

namespace DORVOLIO.Services
{
    public class ImportExportServiceT<TModel> where TModel : class, new()
    {
        public string 多点数据选定 { get; set; }

        [DisplayName("强制清空原始数据")]
        public bool ForceClean { get; set; } = false;

        public IEnumerable<ProductsImportRes> ImportFormText(string filePath, string[] datas)
        {
            // When datas is null the lines are read from filePath; when datas is given, filePath
            // is not read at all.
            datas ??= System.IO.File.ReadAllLines(filePath);

            var importDatas = new List<ProductsImportRes>();

            // 格式化数据
            //资料格式:
            //119	火腿.2.8
            //119.火腿2.8
            //119.火腿.2.8
            string CurrentCategory = "";
            // CurrentCategory carries over between lines, so each product line takes the name of
            // the last single-column line before it, or empty text if no heading came first.
            foreach (var item in datas)
            {
                // An exception on a line is written to the console and only that line is dropped;
                // for example 'x.y.z' becomes 'x\ty.z', its last dot sits at index 3, and
                // Substring then gets index -1 and throws.
                try
                {
                    // 先格式化行内数据为使用 \t分列 首位是条码，第二位是商品名，第三位是售价
                    var _data = item;
                    // Only dotted lines without any tab are reshaped; a line that already has tabs
                    // is split as it stands.
                    if (_data.IndexOf('.') > -1 && _data.IndexOf('\t') == -1)
                    {
                        // A first dot at index 0 to 3 is taken as the separator after a short code
                        // and becomes a tab, so '119.火腿.2.8' becomes '119\t火腿.2.8'.
                        if (_data.IndexOf('.') < 4)
                            _data = _data.Substring(0, _data.IndexOf('.')) + "\t" + _data.Substring(_data.IndexOf('.') + 1);

                        // The price split is tried only when at least one character follows the
                        // last dot.
                        if (_data.LastIndexOf('.') > -1 && _data.LastIndexOf('.') < _data.Length - 1)
                        {
                            // Walks from four characters before the last dot down to one and cuts
                            // at the first position whose tail passes IsNum; for '119\t火腿.2.8' the
                            // tails tried are '火腿.2.8', '腿.2.8', '.2.8' and '2.8', so if only
                            // '2.8' passes the line becomes '119\t火腿.\t2.8'.
                            for (int i = 4; i > 0; i--)
                            {
                                var _before_num = _data.Substring(_data.LastIndexOf('.') - i);
                                if (_before_num.IsNum())
                                {
                                    // The tab goes in front of the numeric tail, leaving any dot
                                    // before it on the name, which the TrimEnd below removes.
                                    _data = _data.Substring(0, _data.LastIndexOf('.') - i) + "\t" + _data.Substring(_data.LastIndexOf('.') - i);
                                    break;
                                }
                            }
                        }
                    }
                    var columns = _data.Split('\t');
                    // Three or more columns make a product; a two-column line is neither product
                    // nor heading and is ignored, and columns after the third are not read.
                    if (columns.Length > 2)
                    {
                        // The first column fills both BarCode and UserCode.
                        var model = new ProductsImportRes()
                        {
                            BarCode = columns[0],
                            UserCode = columns[0],
                            ProductName = columns[1].TrimEnd('.'),
                        };

                        // A price that fails IsNum leaves UnitPrice at its default, and the row is
                        // still kept.
                        if (columns[2].IsNum())
                            model.UnitPrice = columns[2].ToDecimal();
                        model.CategoryName = CurrentCategory;
                        importDatas.Add(model);
                    }
                    else if (columns.Length == 1)
                    {
                        // A single column is a category heading; trailing dots are trimmed first,
                        // then trailing colons.
                        CurrentCategory = _data.TrimEnd('.').TrimEnd(':');
                    }

                }
                catch (Exception e)
                {
                    Console.WriteLine(e.Message);
                }
            }

            // Returns null rather than an empty list when no line produced a product.
            if (importDatas.Any())
                return importDatas;

            return null;
        }

        [DisplayName("更新")]
        public bool ForceUpdate { get; set; } = false;
        [DisplayName("颜色")]
        public bool ForceUpdateColor { get; set; } = false;



        /// <summary>
        /// Chooses in ImportProducts between one bulk-copy statement per stage and one database
        /// call per record.
        /// </summary>
        [DisplayName("BulkCopy 批量快速添加/修改")]
        public bool BulkCopy { get; set; } = true;

        /// <summary>
        /// Returns counts in the order added, updated, failed, already existing; the last is
        /// reported as 0 when 覆盖旧资料 is set, because existing rows are then updated instead of
        /// skipped.
        /// </summary>
        public async Task<List<int>> ImportProducts(IEnumerable<ProductsImportRes> items, bool 覆盖旧资料 = false, bool 清空旧资料 = false, bool 覆盖颜色 = false)
        {
            // The counters are instance state that the helpers add to, so they are zeroed here
            // before each run.
            counts = 0;
            modifycounts = 0;
            faildcounts = 0;
            oldcounts = 0;
            try
            {
                if (items == null || !items.Any())
                    return new List<int>() { 0, 0, 0, 0 };


                // Keeps the first record per BarCode and then the first per UserCode, in input
                // order; items stays a deferred query, so each later enumeration reruns both
                // groupings over the same record objects.
                items = items.GroupBy(a => a.BarCode).Select(a => a.First()); // 相同的 BarCode 只取第一个
                items = items.GroupBy(a => a.UserCode).Select(a => a.First()); // 相同的 UserCode 只取第一个

                // Records with a blank BarCode take their UserCode, so matching and inserting use
                // a barcode whenever the record has a non-blank UserCode.
                foreach (var item in items.Where(a => string.IsNullOrWhiteSpace(a.BarCode)))
                { item.BarCode = item.UserCode; }

                var barcodes = items.Where(a => !string.IsNullOrWhiteSpace(a.BarCode)).Select(a => a.BarCode).ToList(); //这里只剩绑定了BarCode 的老商品

                if (barcodes == null || !items.Any())
                    return new List<int>() { 0, 0, 0, 0 };


                // The catalogue is copied before it is deleted. An error from the drop is
                // swallowed, so a missing backup table does not stop the clearing; a failed copy
                // stops the import before anything is deleted.
                if (清空旧资料)
                {
                    try
                    {
                        Startup.fsql().Ado.ExecuteNonQuery($"DROP TABLE ProductsImportRes_Bak");
                    }
                    catch { ; }
                    Startup.fsql().Ado.ExecuteNonQuery("SELECT * INTO ProductsImportRes_Bak FROM Products");

                    Startup.fsql().Delete<ResProducts>().Where("1=1").ExecuteAffrows();
                }


                // Each call stages into its own table, named with a GUID in 'N' format (32 hex
                // digits, no hyphens), so separate imports never share staged rows; SyncStructure
                // creates the table with the ProductsImportRes schema before bulk copy fills it.
                var tempTable = $"ProductsImportRes_{Guid.NewGuid():N}";
                Startup.fsql().CodeFirst.SyncStructure(typeof(ProductsImportRes), tempTable);
                await Startup.fsql().Insert<ProductsImportRes>().AsTable(tempTable).AppendData(items).ExecuteSqlBulkCopyAsync();



                ImportProductsMessage = "对比现存商品";
                // Joins existing products to the staged rows when a product's BarCode equals
                // either staged code; the AsTable callback points the ProductsImportRes side of
                // the join at the staging table, and the timeout is raised to 120 seconds.
                var existProducts = Startup.fsql().Select<ProductsBaseImport>()
                                            .InnerJoin(a => a.BarCode == a.ProductsResImports.BarCode || a.BarCode == a.ProductsResImports.UserCode)
                                            .AsTable((type, oldname) => type == typeof(ProductsImportRes) ? tempTable : oldname)
                                            .CommandTimeout(2 * 60)
                                            .ToList();

                ImportProductsMessage = "已对比现存商品";

                // oldcounts is the number of joined rows, taken before any update or insert.
                oldcounts = existProducts.Count;


                // Distinct non-blank category names are handed on so that missing categories exist
                // before IDs are looked up.
                List<ResCategoriesDto> 类别s = items.Where(a => !string.IsNullOrWhiteSpace(a.CategoryName))
                                            .GroupBy(a => a.CategoryName)
                                            .Select(a => new ResCategoriesDto() { CategoryName = a.Key })
                                            .ToList();

                处理类别(类别s);

                ImportProductsMessage = "已处理类别";

                // All categories are reloaded after 处理类别 so newly inserted ones carry their IDs
                // into the name lookups in the helpers.
                var cates = Startup.fsql().Select<ResCategoriesDto>().ToList();




                // Updates run before inserts; both steps receive the same existProducts list, and
                // the update helpers change its entries in place.
                if (覆盖旧资料)
                {
                    if (BulkCopy)
                        await 更新商品_BulkCopy(items, Startup.fsql(), existProducts, cates, 覆盖颜色);
                    else
                        更新商品(items, Startup.fsql(), existProducts, cates, 覆盖颜色);

                    ImportProductsMessage = "已处更新存在商品";
                }



                // Inserting always runs; the bulk path skips a record if either of its codes
                // equals either code of an existing product, while the per-row path compares
                // BarCode with existing BarCodes only.
                if (BulkCopy)
                    添加新商品_BulkCopy(items, Startup.fsql(), existProducts, cates);
                else
                    添加新商品(items, Startup.fsql(), existProducts.Select(a => a.BarCode).ToList(), cates);
                ImportProductsMessage = "已添加新商品";


                ImportProductsMessage = "同步商品备注到颜色分类表";
                // Empties the staging table after matching; this is reached only when no earlier
                // step threw.
                Startup.fsql().Delete<ProductsImportRes>().AsTable(tempTable).Where(a => true).ExecuteAffrows();


                ImportProductsMessage = "批量添加商品资料完成!";
            }
            catch (Exception e)
            {
                // An exception stops the remaining steps, but the counters reached so far are
                // still returned below.
                ImportProductsErrorMessage = $"批量添加商品资料出错:" + e.Message;
            }
            var res = new List<int>() { counts, modifycounts, faildcounts, 覆盖旧资料 ? 0 : oldcounts };
            Console.WriteLine($"提示: 操作成功,添加 {res[0]} , \n 更新 {res[1]}, \n 失败 {res[2]}," + (res[3] > 0 ? $"\n已存在不重复添加 {res[3]}" : ""));
            return res;
        }

        public string ImportProductsMessage { get; set; }
        public string ImportProductsErrorMessage { get; set; }
        /// <summary>
        /// These four counters are zeroed at the start of ImportProducts and raised by the add and
        /// update helpers.
        /// </summary>
        public int counts { get; set; } = 0;
        public int modifycounts { get; set; } = 0;
        public int faildcounts { get; set; } = 0;
        public int oldcounts { get; set; } = 0;

        /// <summary>
        /// Inserts one ResProducts per record whose BarCode is not in existDatas, each in its own
        /// statement, so a failure counts one record and the loop goes on; counts grows by the
        /// affected rows each insert reports.
        /// </summary>
        private void 添加新商品(IEnumerable<ProductsImportRes> items, IFreeSql fsql, List<string> existDatas, List<ResCategoriesDto> cates)
        {

            if (items == null || !items.Any())
                return;

            foreach (var item in items.Where(a => !existDatas.Contains(a.BarCode)))
            {
                try
                {
                    var model = new ResProducts()
                    {
                        BarCode = item.BarCode,
                        UserCode = item.UserCode,
                        ProductName = item.ProductName,
                        UnitPrice = item.UnitPrice,
                        UnitPrice2 = item.UnitPrice2,
                        Discount = item.Discount,
                        Tax = item.Tax,
                    };
                    if (!string.IsNullOrWhiteSpace(item.CategoryName))
                    {
                        // The first category whose name equals the record's supplies the ID; with
                        // no match CategoryID gets its type's default.
                        model.CategoryID = cates.Where(a => a.CategoryName.Equals(item.CategoryName)).Select(a => a.CategoryID).FirstOrDefault();
                    }
                    try
                    {
                        var res = fsql.Insert(model).ExecuteAffrows();
                        counts += res;
                    }
                    catch (Exception e)
                    {
                        ImportProductsErrorMessage = "添加新商品:" + e.Message;
                        faildcounts += 1;
                    }
                }
                catch (Exception e)
                {
                    ImportProductsErrorMessage = "添加新商品:" + e.Message;
                    faildcounts += 1;
                }
            }
        }

        /// <summary>
        /// Builds all new products in memory and writes them in one bulk copy, so every row is
        /// added to counts on success or to faildcounts on failure, never split.
        /// </summary>
        private void 添加新商品_BulkCopy(IEnumerable<ProductsImportRes> items, IFreeSql fsql, List<ProductsBaseImport> existProducts, List<ResCategoriesDto> cates)
        {

            if (items == null || !items.Any())
                return;

            var newdatas = new List<ResProducts>();

            var existBarCodes = existProducts.Select(a => a.BarCode).ToList();
            var existUserCodes = existProducts.Select(a => a.UserCode).ToList();


            ImportProductsMessage = "添加新商品预处理";
            // Example: an existing product with BarCode A and UserCode B excludes every record
            // that has A or B as either of its two codes.
            var mydata = items.Where(a => !existBarCodes.Contains(a.BarCode) && !existBarCodes.Contains(a.UserCode) && !existUserCodes.Contains(a.BarCode) && !existUserCodes.Contains(a.UserCode));

            foreach (var item in mydata)
            {
                添加到集合(ref newdatas, cates, item);
            }

            ImportProductsMessage = "添加新商品处理中";

            try
            {
                fsql.Insert<ResProducts>().AppendData(newdatas).ExecuteSqlBulkCopy();
                counts += newdatas.Count;

                ImportProductsMessage = "添加完成";
            }
            catch (Exception e)
            {
                ImportProductsErrorMessage = "添加出错" + e.Message;
                faildcounts += newdatas.Count;
            }
        }

        /// <summary>
        /// Maps one import record onto a new ResProducts and appends it; a failure here counts one
        /// failed record and writes its text to ImportProductsMessage, not to the error message.
        /// </summary>
        private void 添加到集合(ref List<ResProducts> newdatas, List<ResCategoriesDto> cates, ProductsImportRes item)
        {
            try
            {


                var model = new ResProducts()
                {
                    BarCode = item.BarCode,
                    UserCode = item.UserCode,
                    ProductName = item.ProductName,
                    UnitPrice = item.UnitPrice,
                    UnitPrice2 = item.UnitPrice2,
                    Discount = item.Discount,
                    Tax = item.Tax,
                };
                if (!string.IsNullOrWhiteSpace(item.CategoryName))
                {
                    model.CategoryID = cates.Where(a => a.CategoryName.Equals(item.CategoryName)).Select(a => a.CategoryID).FirstOrDefault();
                }

                newdatas.Add(model);
            }
            catch (Exception e)
            {
                ImportProductsMessage = "添加到集合出错" + e.Message;
                faildcounts += 1;
            }
        }


        /// <summary>
        /// Per-row update for records whose BarCode equals an existing product's BarCode; UserCode
        /// is not compared here, so a product joined only through its user code stays unchanged.
        /// </summary>
        private void 更新商品(IEnumerable<ProductsImportRes> items, IFreeSql fsql, List<ProductsBaseImport> existDatas, List<ResCategoriesDto> cates, bool 覆盖颜色)
        {

            if (!(items != null && items.Any() && existDatas != null && existDatas.Any()))
                return;

            var barcodes = existDatas.Select(a => a.BarCode).ToList();

            foreach (var item in items.Where(a => barcodes.Contains(a.BarCode)))
            {
                try
                {
                    var modifyDatas = existDatas.Where(a => a.BarCode.Equals(item.BarCode));
                    // The first existing entity with this BarCode is changed in place and written
                    // back through SetSource.
                    var newone = modifyDatas.FirstOrDefault();
                    newone.UserCode = item.UserCode;
                    newone.ProductName = item.ProductName;
                    newone.PricePurchase = item.PricePurchase;
                    newone.UnitPrice = item.UnitPrice;
                    newone.UnitPrice2 = item.UnitPrice2;
                    newone.Discount = item.Discount;
                    newone.Tax = item.Tax;
                    if (!string.IsNullOrWhiteSpace(item.CategoryName))
                    {
                        newone.CategoryID = cates.Where(a => a.CategoryName.Equals(item.CategoryName)).Select(a => a.CategoryID).FirstOrDefault();
                    }
                    try
                    {
                        fsql.Update<ProductsBaseImport>().SetSource(newone).ExecuteAffrows();
                        modifycounts += 1;
                    }
                    catch (Exception e)
                    {
                        ImportProductsErrorMessage = "更新商品:" + e.Message;
                        faildcounts += 1;
                    }
                    // The product's SpecList rows are deleted when requested even if the update
                    // above failed, because this step lies outside the inner try.
                    if (覆盖颜色)
                        fsql.Delete<SpecList>().Where(a => a.ProductID == newone.ProductID).ExecuteAffrows();
                }
                catch (Exception e)
                {
                    ImportProductsErrorMessage = "更新商品:" + e.Message;
                    faildcounts += 1;
                }
            }
        }



        /// <summary>
        /// Starts one 更新商品集合 call per record and waits for all of them, then writes every collected
        /// entity in one bulk update, counted wholly as modified or wholly as failed.
        /// </summary>
        private async Task 更新商品_BulkCopy(IEnumerable<ProductsImportRes> items, IFreeSql fsql, List<ProductsBaseImport> existDatas, List<ResCategoriesDto> cates, bool 覆盖颜色)
        {

            if (!(items != null && items.Any() && existDatas != null && existDatas.Any()))
                return;

            var updateDatas = new List<ProductsBaseImport>();

            var myTaskList = new List<Task>();
            // Each async call runs synchronously up to its first await, so the list additions
            // happen on this thread during ForEach; only the SpecList deletes can overlap.
            items.ToList().ForEach(item => myTaskList.Add(更新商品集合(updateDatas, existDatas, item, cates, fsql, 覆盖颜色)));
            await Task.WhenAll(myTaskList);

            try
            {
                fsql.Update<ProductsBaseImport>().SetSource(updateDatas).ExecuteSqlBulkCopy();
                modifycounts += updateDatas.Count;
                ImportProductsMessage = "更新完成";
            }
            catch (Exception e)
            {
                ImportProductsMessage = "更新出错" + e.Message;
                faildcounts += updateDatas.Count;
            }

        }
        /// <summary>
        /// A record with no existing product of the same BarCode is skipped without being counted.
        /// </summary>
        private async Task 更新商品集合(List<ProductsBaseImport> updateDatas, List<ProductsBaseImport> existDatas, ProductsImportRes item, List<ResCategoriesDto> cates, IFreeSql fsql, bool 覆盖颜色)
        {
            try
            {
                var newone = existDatas.Where(a => a.BarCode == item.BarCode).FirstOrDefault();
                if (newone is not null)
                {
                    newone.UserCode = item.UserCode;
                    newone.ProductName = item.ProductName;
                    newone.PricePurchase = item.PricePurchase;
                    newone.UnitPrice = item.UnitPrice;
                    newone.UnitPrice2 = item.UnitPrice2;
                    newone.Discount = item.Discount;
                    newone.Tax = item.Tax;
                    // ProductName3 is stamped with the import date as yyyy-MM-dd, which the
                    // per-row update does not do.
                    newone.ProductName3 = DateTime.Now.ToString("yyyy-MM-dd");

                    if (!string.IsNullOrWhiteSpace(item.CategoryName))
                    {
                        newone.CategoryID = cates.Where(a => a.CategoryName.Equals(item.CategoryName)).Select(a => a.CategoryID).FirstOrDefault();
                    }

                    updateDatas.Add(newone);

                    if (覆盖颜色)
                        await fsql.Delete<SpecList>().Where(a => a.ProductID == newone.ProductID).ExecuteAffrowsAsync();
                }
            }
            catch (Exception e)
            {
                faildcounts += 1;
                ImportProductsMessage = "添加修改商品集出错" + e.Message;
            }
        }

        /// <summary>
        /// Inserts each distinct category name not yet stored; names are compared with
        /// string.Equals, so only an exact match, case included, counts as existing.
        /// </summary>
        public void 处理类别(List<ResCategoriesDto> _items)
        {
            if (_items == null || !_items.Any())
                return;
            var items = _items.GroupBy(a => a.CategoryName).Select(a => a.Key).ToList();


            var rep = Startup.fsql().GetRepository<ResCategoriesDto>();
            var exist = rep.Where(a => items.Contains(a.CategoryName)).ToList();

            var add_item = items.Where(p => !exist.Any(x => x.CategoryName.Equals(p)));
            var adddata = new List<ResCategoriesDto>();
            foreach (var item in add_item)
            {
                adddata.Add(new ResCategoriesDto()
                {
                    CategoryName = item
                });
            }
            rep.Insert(adddata);
        }

        /// <summary>
        /// Projects every ResProducts row into the import record shape: PricePurchase and
        /// UnitsInStock are always 0, a null Discount or Tax becomes 0, and the category name comes
        /// through the resCategories navigation, with a 120-second timeout.
        /// </summary>
        public List<ProductsImportRes> ExportProducts()
        {
            var name = Guid.NewGuid();
            return Startup.fsql().Select<ResProducts>().CommandTimeout(2 * 60).ToList(a => new ProductsImportRes()
            {
                UserCode = a.UserCode,
                BarCode = a.BarCode,
                ProductName = a.ProductName,

                PricePurchase = 0,
                UnitPrice = a.UnitPrice,
                Discount = a.Discount ?? 0,
                UnitsInStock = 0,
                CategoryName = a.resCategories.CategoryName,
                Remark = a.Remark,
                ProductName2 = a.ProductName2,
                UnitPrice2 = a.UnitPrice2,
                Tax = a.Tax ?? 0,
            });
        }

    }
}
