/*
 * Serves the restaurant's product photos, sales reports, print queue and VAT report queries from
 * the database reached through fsql. Photo bytes are kept in the database, written out to local
 * files and cached in memory in ProductImages by product user code, with an MD5 hex hash kept in
 * Picture to mark the stored image; loadProductImg reads from that cache before falling back to
 * disk. Reports take ReportOptions, defaulting to Startup.Options, and pick day or history tables;
 * the e-invoice UUIDs gathered along the way feed the VAT breakdown. The TaskList rows form a
 * print queue where a null Code means a job is still pending.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Security.Cryptography;
using System.Threading.Tasks;
using DORVOLIO.EnumsRes;
using DORVOLIO.Models.Dto;
using DORVOLIO.Models.Entity;
using DORVOLIO.Models.Restaurant;
using static DORVOLIO.TicketBAI.Service;

namespace DORVOLIO.Restaurant
{
    public partial class Rservice
    {
        #region RestaurantService
        public List<ResProducts> ProductUnitsOnOrder() => fsql.Select<ResProducts>().Include(a => a.resCategories).Where(a => (a.UnitsOnOrder ?? 0) > 0).OrderByDescending(a => a.UnitsOnOrder).ToList();
        public List<ResProducts> ProductUnitsOnOrderByCategory() => fsql.Select<ResProducts>().Include(a => a.resCategories).Where(a => (a.UnitsOnOrder ?? 0) > 0).OrderBy(a => a.resCategories.CategoryName).OrderByDescending(a => a.UnitsOnOrder ?? 0).ToList();

        /// <summary>
        /// With upload true every image row is returned; otherwise only rows whose Picture hash is
        /// set.
        /// </summary>
        public List<ResProductsImage> LoadPhotos(bool upload) => fsql.Select<ResProductsImage>().WhereIf(!upload, a => a.Picture != null).ToList();

        public byte[] DownloadPhotoFromDB(int ProductID, string filename, string UserCode)
        {
            // Selects only the Image column of the first matching row, so a missing product or an
            // empty image gives null here.
            var image = fsql.Select<ResProductsImage>().Where(a => a.ProductID == ProductID).First(a => a.Image); ;
            if (image == null) return null;
            ResProductsImage item = new ResProductsImage { ProductID = ProductID, UserCode = UserCode, Image = image };
            return DownloadPhotoFromDB(item, filename);
        }
        public byte[] DownloadPhotoFromDB(ResProductsImage item, string filename)
        {
            if (item.Image == null) return null;

            try
            {
                // An asterisk is not allowed in Windows file names, so it is swapped for an
                // underscore before writing.
                filename = filename.Replace("*", "_");
                File.WriteAllBytes(filename, item.Image);
                // Picture is rewritten only when empty or when it differs from the hash of these
                // bytes, so unchanged images cause no database write.
                var md5Hash = getBytesMd5Hash(item.Image);
                if (string.IsNullOrWhiteSpace(item.Picture) || item.Picture != md5Hash)
                    fsql.Update<ResProductsImage>().Set(a => a.Picture, md5Hash).Where(a => a.ProductID == item.ProductID).ExecuteAffrows();

                // The cache is keyed by UserCode and shared with loadProductImg; a later download
                // for the same code replaces the cached bytes.
                if (!ProductImages.ContainsKey(item.UserCode))
                {
                    ProductImages.Add(item.UserCode, item.Image);
                    log("下载并缓存本地图片:{UserCode}", "initMenuPhoto");
                }
                else
                {
                    ProductImages[item.UserCode] = item.Image;
                    log("下载并替换本地图片缓存:" + item.UserCode, "initMenuPhoto");
                }
                log("DownloadPhotoFromDB : ", filename);
                // Counts only downloads that got through the file write, hash update and caching
                // without an exception.
                downloadpic++;
            }
            catch (Exception ex)
            {
                // Errors are logged and swallowed, and the bytes are still returned to the caller
                // even if the file was not written.
                log("Err ! DownloadPhotoFromDB : " + filename + " Err: " + ex.Message, "");
            }
            return item.Image;
        }

        /// <summary>
        /// Stores new image bytes and their hash together so Picture stays the hash of Image; any
        /// failure is discarded and nothing reports whether a row was updated.
        /// </summary>
        public void saveDB(byte[] image, int ProductID, string md5Hash)
        {
            try
            {
                fsql.Update<ResProductsImage>()
                     .Set(a => a.Picture, md5Hash)
                     .Set(a => a.Image, image)
                     .Where(a => a.ProductID == ProductID)
                     .ExecuteAffrows();
            }
            catch { }
        }
        /// <summary>
        /// A cache miss reads the file but does not add it to ProductImages, and a missing file
        /// throws here because nothing catches it.
        /// </summary>
        public byte[] loadProductImg(string Code, string filename)
        {
            byte[] img = null;
            if (ProductImages.ContainsKey(Code))
            {
                img = ProductImages[Code];
            }
            else
            {
                img = File.ReadAllBytes(filename);
                log("读取存在本地图片:" + Code, "loadProductImg");
            }
            return img;
        }

        public void log(string LogStr, string Tag = "")
        {
            // Produces a line such as "14:05:09.123456 : message , tag" on the debug output only.
            Debug.WriteLine(string.Format("{0:HH:mm:ss.ffffff} : {1} , {2} ", DateTime.Now, LogStr, Tag));
        }

        /// <summary>
        /// Returns the 16-byte MD5 digest as 32 lowercase hex characters, two per byte via "x2".
        /// </summary>
        public string getBytesMd5Hash(byte[] originalDate)
        {
            try
            {
                MD5 md5 = MD5.Create();
                byte[] data;
                data = md5.ComputeHash(originalDate);

                System.Text.StringBuilder sBuilder = new System.Text.StringBuilder();

                // data转16进制
                for (int i = 0; i <= data.Length - 1; i++)
                {
                    sBuilder.Append(data[i].ToString("x2"));
                }
                return sBuilder.ToString();
            }
            catch (Exception ex)
            {
                // On failure the result starts with "False-", which never equals a stored hash, so
                // a comparison with Picture counts as changed instead of throwing.
                return "False-" + ex.Message;
            }
        }
        #endregion RestaurantService

        #region Report
        /// <summary>
        /// A null argument falls back to Startup.Options; history options read the history tables
        /// and may split by day, otherwise the day report is built, and both fill totals and the
        /// VAT breakdown from the UUIDs the loader returns.
        /// </summary>
        public ResReportFull LoadReport(ReportOptions _reportOptions = null)
        {
            _reportOptions = _reportOptions ?? Startup.Options;
            if (_reportOptions.IsReportHistory)
            {
                var list = LoadReportHistory(out var uUIDs, _reportOptions);
                return new ResReportFull
                {
                    报表类型 = _reportOptions.IsReportHistoryByDay ? 报表类型.历史报表_按日期分开 : 报表类型.历史报表,
                    ResReport = list,
                    ResReportTotal = new List<ResReportTotal>(1) { ReportTotal(list) },
                    IvaDetalles = 处理IvaDetalles(uUIDs),
                };
            }
            var list1 = LoadReportDay(out var uUIDs1, _reportOptions);
            return new ResReportFull { 报表类型 = 报表类型.日报表, ResReport = list1, ResReportTotal = new List<ResReportTotal>(1) { ReportTotal(list1) }, IvaDetalles = 处理IvaDetalles(uUIDs1) };
        }
        public ResReportFull LoadReportDay(ReportOptions _reportOptions = null)
        {
            _reportOptions = _reportOptions ?? Startup.Options;
            var list = LoadReportDay(out var uUIDs, _reportOptions);
            return new ResReportFull { 报表类型 = 报表类型.日报表, ResReport = list, ResReportTotal = new List<ResReportTotal>(1) { ReportTotal(list) }, IvaDetalles = 处理IvaDetalles(uUIDs) };
        }


        /// <summary>
        /// Works on the enum's name: a null status gives "" and so null, names like "Paid" map to
        /// themselves, and any other name is kept only if it is Chinese, otherwise it becomes Paid.
        /// </summary>
        public static OrderStatus? TransStatus(OrderStatus? status) => status.ToString() switch
        {
            "" => null,
            "Service" => OrderStatus.Service,
            "Pagado" => OrderStatus.Paid,
            "Pagando" => OrderStatus.Paying,
            "En servicio" => OrderStatus.Service,
            "Borrado" => OrderStatus.Erased,
            "Todos" => null,
            "Paid" => OrderStatus.Paid,
            "Paying" => OrderStatus.Paying,
            "In service" => OrderStatus.Service,
            "Erased" => OrderStatus.Erased,
            "All" => null,
            "全部" => null,
            _ => status.ToString().IsChinese() ? status : OrderStatus.Paid,
        };
        /// <summary>
        /// Maps Spanish, English and Chinese labels to a status, with every "all" label giving null
        /// for no filter; a null or unknown label falls to Paid.
        /// </summary>
        public static OrderStatus? TransStatus(string status) => status switch
        {
            "Pagado" => OrderStatus.Paid,
            "Pagando" => OrderStatus.Paying,
            "En servicio" => OrderStatus.Service,
            "Borrado" => OrderStatus.Erased,
            "Todos" => null,
            "Paid" => OrderStatus.Paid,
            "Paying" => OrderStatus.Paying,
            "In service" => OrderStatus.Service,
            "Erased" => OrderStatus.Erased,
            "All" => null,
            "全部" => null,
            _ => OrderStatus.Paid,
        };
        /// <summary>
        /// Converts the same labels to Chinese status text, with "all" labels giving an empty
        /// string and unknown non-Chinese text becoming the paid label.
        /// </summary>
        public static string TransStatusOld(string status) => status switch
        {
            "Pagado" => "已结账",
            "Pagando" => "结账中",
            "En servicio" => "服务中",
            "Borrado" => "注销",
            "Todos" => "",
            "Paid" => "已结账",
            "Paying" => "结账中",
            "In service" => "服务中",
            "Erased" => "注销",
            "All" => "",
            "全部" => "",
            _ => status.IsChinese() ? status : "已结账",
        };

        private void GetFacturaInfo(ResReport a)
        {
            // Only text in "name:NIF" form is reformatted; for "Shop:X1" the title becomes "->Shop
            // (NIF X1)" and txtInvoice becomes "Shop" and "X1" on two lines.
            if (!string.IsNullOrWhiteSpace(a.txtInvoice) && a.txtInvoice.Contains(':')) //只有一般发票是完整信息
            {
                a.InvoiceTitle = "->" + a.txtInvoice?.Split(':')[0] + " (NIF " + a.txtInvoice?.Split(':')[1] + ")";
                a.txtInvoice = a.txtInvoice?.Replace(":", Environment.NewLine);
            }
        }
        /// <summary>
        /// Sums each column over the rows; an empty list gives a total of zeros.
        /// </summary>
        public ResReportTotal ReportTotal(List<ResReport> report)
        {
            return new ResReportTotal
            {
                TicketCount = report.Sum(a => a.TicketCount),
                Cash = report.Sum(a => a.Cash),
                VISA = report.Sum(a => a.VISA),
                PayOthers = report.Sum(a => a.PayOthers),
                Vouchers = report.Sum(a => a.Vouchers),
                SubTotal = report.Sum(a => a.SubTotal),
            };
        }

        /// <summary>
        /// Reads the history tables when isReportHistory is set, otherwise the live order tables,
        /// and returns the details with the UUID replaced by the result of 处理IvaDetalles when one
        /// exists.
        /// </summary>
        public (List<Orders_hitory_Details> Details, string uUID) ReportDayDetalis(int orderID, bool isReportHistory)
        {
            string uUID = string.Empty;
            if (isReportHistory)
            {
                uUID = fsql.Select<Orders_hitory>().Where(a => a.OrderID == orderID).First(a => a.EInvoiceUUID);
                if (!string.IsNullOrEmpty(uUID))
                    uUID = 处理IvaDetalles(new List<string>(1) { uUID });
                return (fsql.Select<Orders_hitory_Details>().Where(a => a.OrderID == orderID).ToList(), uUID);
            }
            else
            {
                uUID = fsql.Select<ResOrders>().Where(a => a.OrderID == orderID).First(a => a.EInvoiceUUID);
                if (!string.IsNullOrEmpty(uUID))
                    uUID = 处理IvaDetalles(new List<string>(1) { uUID });
                // Live detail rows are projected into the history detail type so both branches
                // return the same shape.
                return (fsql.Select<ResOrderDetails>().Where(a => a.OrderID == orderID).ToList(a => new Orders_hitory_Details()), uUID);
            }
        }
        #endregion Report

        #region excel
        /// <summary>
        /// Converts through a JSON round trip, so DataTable column types are whatever Newtonsoft
        /// infers from the serialized values.
        /// </summary>
        public DataTable GenericToDataTable<T>(IList<T> list)
        {
            var str = Newtonsoft.Json.JsonConvert.SerializeObject(list);
            return (DataTable)Newtonsoft.Json.JsonConvert.DeserializeObject(str, typeof(DataTable));
        }
        public IList<T> DataTableToGeneric<T>(DataTable dt)
        {
            var str = Newtonsoft.Json.JsonConvert.SerializeObject(dt);
            return Newtonsoft.Json.JsonConvert.DeserializeObject<IList<T>>(str);
        }
        #endregion 导入导出Excel


        #region TaskList
        public long DeleteAllTaskList() => fsql.Delete<TaskList>().Where(a => true).ExecuteAffrows();
        public long DeleteTaskList(int ID) => fsql.Delete<TaskList>().Where(a => a.ID == ID).ExecuteAffrows();
        public long AddTaskList(TaskList item) => fsql.Insert(item).ExecuteAffrows();
        public long EditTaskList(TaskList item) => fsql.Update<TaskList>().SetSource(item).ExecuteAffrows();
        /// <summary>
        /// Matches the row by the item's key and writes only its Code column.
        /// </summary>
        public long UpdateTaskList(TaskList item) => fsql.Update<TaskList>().SetSource(item).UpdateColumns(a => new { a.Code }).ExecuteAffrows();
        public long UpdateTaskList(int ID, string Code) => fsql.Update<TaskList>().Set(a => a.Code, Code).Where(a => a.ID == ID).ExecuteAffrows();
        /// <summary>
        /// Keeps the 20 newest rows by ID for this Code and deletes the rest; with 25 rows the 5
        /// oldest go.
        /// </summary>
        public long DeleteTaskListOld(string Code) => fsql.Select<TaskList>().Where(a => a.Code == Code).OrderByDescending(a => a.ID).Skip(20).ToDelete().ExecuteAffrows();

        /// <summary>
        /// Pending jobs have a null Code and are taken oldest ID first.
        /// </summary>
        public TaskList GetTop1TaskList() => fsql.Select<TaskList>().Where(a => a.Code == null).OrderBy(a => a.ID).First();
        public List<TaskList> GetTaskList() => fsql.Select<TaskList>().Where(a => a.Code == null).OrderBy(a => a.ID).ToList();
        public long AddTaskList(string OrderID, 打印队列格式 format = 打印队列格式.orderPrint, string contents = null) => fsql.Insert(new TaskList() { Task = OrderID, Format = format, Contents = contents }).ExecuteAffrows();
        /// <summary>
        /// Lists the order's details whose product has SupplierID 100, with a null quantity counted
        /// as 0 and converted to an integer.
        /// </summary>
        public List<LabelPrintDto> GetLabelList(int OrderID) => fsql.Select<ResOrderDetails>().Where(a => a.OrderID == OrderID && a.ProductsLite.SupplierID == 100).ToList(a => new LabelPrintDto { ProductName = a.ProductName, Quantity = Convert.ToInt32(a.Quantity ?? 0), Remark = a.Remark });
        public bool CheckLabelList(int OrderID) => fsql.Select<ResOrderDetails>().Where(a => a.OrderID == OrderID && a.ProductsLite.SupplierID == 100).Count() > 0;
        #endregion TaskList

        #region TicketBai
        /// <summary>
        /// Both VAT queries use the holder derived from the configured company name.
        /// </summary>
        public async Task<List<TicketBai_InformesDeIvaBase>> Get_InformesDeIvaBase(DateTime datestart, DateTime dateend) => await Get_InformesDeIvaRes(datestart, dateend, GetTitular(GetConfig(ConfigKey.公司名称)));
        public async Task<(string info, TicketBai_InformesDeIva 报表数据)> Get_InformesDeIva(DateTime datestart, DateTime dateend) => await Get_InformesDeIvaDay(datestart, dateend, GetTitular(GetConfig(ConfigKey.公司名称)));

        /// <summary>
        /// Turns a whole-number percentage into a fraction, so the default of 10 gives 0.10.
        /// </summary>
        double GetTaxDbl => GetConfigInt(ConfigKey.IvaPercentageDefault, 10) / 100d;
        #endregion TicketBai
    }
}
