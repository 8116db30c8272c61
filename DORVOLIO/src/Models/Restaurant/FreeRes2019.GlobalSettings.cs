/*
 * Keeps the program's settings in one shared object that is loaded from, and written back to, a
 * JSON text file in the application's base directory. Create builds that object on its first call.
 * It reads the file when the file holds valid JSON; otherwise it starts from the field defaults
 * and writes them out at once. Every property setter takes the same path: it returns on an
 * unchanged value, stores the new one and calls OnPropertyChanged, which goes through SaveAI to
 * SaveSettings. SaveSettings serializes the static instance on a thread-pool task and folds
 * overlapping requests into repeat writes through two shared flags, so after each burst of changes
 * the file holds the latest state.
 */
using System;
using System.Threading.Tasks;
using Newtonsoft.Json;
using System.IO;
using DORVOLIO.Models.Dto;
using DORVOLIO.Models.Restaurant;
namespace DORVOLIO.Models.Restaurant
{
    /// <summary>
    /// Each setting is a private field with an initialized default plus a public property. A new
    /// setting needs both, and its setter has to call OnPropertyChanged. A property that skips that
    /// call is still written by the next save but never starts one itself.
    /// </summary>
    public class GlobalSettings : DataTableBase
    {

        /// <summary>
        /// The single shared object. It stays null until Create has finished loading, and SaveAI
        /// checks it, so setters run by the deserializer during the first load do not write the
        /// file.
        /// </summary>
        static GlobalSettings instance;
        /// <summary>
        /// Path used for both the read in Create and every write in SaveSettings. Only the filename
        /// argument of the first Create call can replace it. The file name ends in .ini, but its
        /// content is JSON.
        /// </summary>
        static string FileName = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "FreeRes2019.exe.ini");
        /// <summary>
        /// Returns the shared settings object and creates it on the first call. The filename
        /// argument counts only on that first call; later calls return the existing object and
        /// ignore it. The compiler fills in propertyName with the caller's member name, and only
        /// the debug trace uses it. Errors other than JsonException, such as a failed file read,
        /// leave the method by exception with instance still null.
        /// </summary>
        public static GlobalSettings Create(string filename = null, [System.Runtime.CompilerServices.CallerMemberName] string propertyName = "")
        {
            if (instance == null)
            {
                System.Diagnostics.Debug.WriteLine(System.DateTime.Now.ToLongTimeString() + "-----  [" + propertyName + "]  单例实例化  ----  ");
                // A null filename keeps the default path. A given one replaces the static path for
                // this read and for every later save.
                FileName = filename ?? FileName;
                //从本地文件加载数据
                System.Diagnostics.Debug.WriteLine(System.DateTime.Now.ToLongTimeString() + "-----  初始化本地设置 -----  ");
                // A missing file, or one holding only whitespace, skips loading and falls through
                // to the defaults below.
                if (File.Exists(FileName))
                {
                    string content = File.ReadAllText(FileName);
                    if (!string.IsNullOrWhiteSpace(content))
                    {

                        try
                        {
                            // Json.NET builds the object through the parameterless constructor, so
                            // keys absent from the file keep their field defaults. Each key that
                            // is present runs its setter, and that setter's save is skipped
                            // because instance is still null here. A file containing only the JSON
                            // literal null yields null and is treated like a missing file.
                            instance = JsonConvert.DeserializeObject<GlobalSettings>(content);
                        }
                        catch (JsonException ex)
                        {
                            System.Diagnostics.Debug.WriteLine(ex.Message);
                            // A malformed file is treated as absent, and the defaults created next
                            // are saved over it.
                            instance = null;
                        }
                    }
                }
            }
            // Reached with null after a missing, blank, malformed or null-valued file. On later
            // calls instance is already set and this block is skipped.
            if (instance == null)
            {
                // The constructor only runs field initializers, so no setter fires and nothing is
                // saved before the explicit call below.
                instance = new GlobalSettings();
                // Writes the defaults at once so the next start finds a file. instance must
                // already be assigned, because SaveSettings serializes the static field and SaveAI
                // checks it.
                instance.SaveSettings();

            }
            return instance;
        }

        /// <summary>
        /// Stored and saved like any other setting. The read in Create and the writes in
        /// SaveSettings use the static FileName, not this value.
        /// </summary>
        private string _FilePath;
        /// <summary>
        /// 配置文件路径
        /// </summary>
        public string FilePath
        {
            get { return _FilePath; }
            set
            {
                // Static string.Equals is ordinal and case-sensitive and treats two nulls as
                // equal. Setting null on a null value is therefore a no-op, while setting an empty
                // string on a null value counts as a change and saves.
                if (string.Equals(_FilePath, value))
                    return;
                var before = _FilePath;
                _FilePath = value;
                var after = _FilePath;
                // Old and new values are captured around the assignment so OnPropertyChanged can
                // compare them. Every setter in the class repeats this shape, and only the
                // property name passed here differs.
                OnPropertyChanged(propertyName: "FilePath", before: before, after: after);
            }
        }

        /// <summary>
        /// Every setter calls this after storing a new value, with before and after boxed. A null
        /// before means the old string was null. Otherwise Equals compares the values: 5 to 5 would
        /// not save, but 5 to 6 would. The setters already return on equal values, so every call
        /// that reaches here asks for a save. Because the method is virtual, a subclass override
        /// replaces the save unless it calls this base method.
        /// </summary>
        public virtual void OnPropertyChanged(string propertyName, object before, object after)
        {
            if (before == null || !before.Equals(after))
            {
                SaveAI();
            }
        }
        #region 保存
        /// <summary>
        /// Saves only once the shared instance exists. This keeps setters run during the first
        /// deserialization from writing a partly loaded object. The compiler fills in propertyName,
        /// and the method does not read it.
        /// </summary>
        public void SaveAI([System.Runtime.CompilerServices.CallerMemberName] string propertyName = "")
        {
            if (instance != null)
            {
                SaveSettings();
            }
        }
        /// <summary>
        /// True from the start of a write loop until its finally block runs. A call that finds it
        /// set does not start a second, overlapping write.
        /// </summary>
        bool saveBusy;
        /// <summary>
        /// Set by calls that arrive while a write is running. The running loop reads it after each
        /// write to decide whether to go round again.
        /// </summary>
        bool savePending;
        /// <summary>
        /// Because the method is async void, callers get no task to await and cannot tell when the
        /// file has been written. Example: three setters run in quick succession. The first starts
        /// a write; the second and third only set savePending. When the first write ends, the loop
        /// writes once more with all three changes, so three changes cost two writes.
        /// </summary>
        public async void SaveSettings()
        {
            // While one write is running, any further call marks a pending save and returns; the
            // running write then repeats so the latest values reach the file.
            if (saveBusy) { savePending = true; return; }
            saveBusy = true;
            try
            {
                do
                {
                    // Cleared before each write, so a request arriving during that write makes the
                    // loop condition true and forces another pass.
                    savePending = false;
                    // Serialization and the file write both run inside the task, so they capture
                    // the settings as they stand when the task runs, not when the save was
                    // requested.
                    await Task.Run(() =>
                    {
                        // Serializes the static instance, so whichever object triggered the save,
                        // only the shared one is written.
                        var str = JsonConvert.SerializeObject(instance);
                        // Replaces the whole file content with the new JSON text on every pass.
                        File.WriteAllText(FileName, str);
                    });
                } while (savePending);
            }
            catch (IOException ex)
            {
                // File errors are written to debug output and dropped. The loop stops, the
                // in-memory settings keep their values, and a pending change reaches the file only
                // with the next save request.
                System.Diagnostics.Debug.WriteLine(ex.Message);
            }
            catch (UnauthorizedAccessException ex)
            {
                // Access denied, for example on a read-only file or folder, is handled the same
                // way as an IO error.
                System.Diagnostics.Debug.WriteLine(ex.Message);
            }
            finally
            {
                // Runs after success and after any exception alike, so a failed write never blocks
                // later saves.
                saveBusy = false;
            }

        }
        #endregion

        #region 软件设置
        /// <summary>
        /// Starts at 0 and is only stored and saved in this class.
        /// </summary>
        int ver = 0;
        public int Ver
        {
            get { return ver; }
            set
            {
                if (ver == value)
                    return;
                var before = ver;
                ver = value;
                var after = ver;
                OnPropertyChanged(propertyName: "Ver", before: before, after: after);
            }
        }
        /// <summary>
        /// 数据库信息
        /// </summary>
        private string _db;
        /// <summary>
        /// 数据库引用字符串
        /// </summary>
        public string db
        {
            get { return _db; }
            set
            {
                if (string.Equals(_db, value))
                    return;
                var before = _db;
                _db = value;
                var after = _db;
                OnPropertyChanged(propertyName: "db", before: before, after: after);
            }
        }
        /// <summary>
        /// 软件界面语言
        /// </summary>
        private string _Language;
        /// <summary>
        /// 语言设置
        /// </summary>
        public string Language
        {
            get { return _Language; }
            set
            {
                if (string.Equals(_Language, value))
                    return;
                var before = _Language;
                _Language = value;
                var after = _Language;
                OnPropertyChanged(propertyName: "Language", before: before, after: after);
            }
        }
        #endregion


        #region 餐厅运营设置

        /// <summary>
        /// Defaults such as 71 here apply both to a freshly created object and to any key missing
        /// from an existing file.
        /// </summary>
        int _SplitOrderDistance = 71;
        /// <summary>
        /// 拆单间距
        /// </summary>
        public int SplitOrderDistance
        {
            get { return _SplitOrderDistance; }
            set
            {
                if (_SplitOrderDistance == value)
                    return;
                var before = _SplitOrderDistance;
                _SplitOrderDistance = value;
                var after = _SplitOrderDistance;
                OnPropertyChanged(propertyName: "SplitOrderDistance", before: before, after: after);
            }
        }
        /// <summary>
        /// 菜品图片大小
        /// </summary>
        [SaveAttribute("miniFace")]
        public int miniFace
        {
            // miniFace is the only property in this class carrying SaveAttribute. Its setter still
            // saves through the same OnPropertyChanged path as the others.
            get { return _miniFace; }
            set
            {
                if (_miniFace == value) return;
                var before = _miniFace;
                _miniFace = value;
                var after = _miniFace;
                OnPropertyChanged(propertyName: "miniFace", before: before, after: after);
            }
        }

        /// <summary>
        /// The backing field is declared after its property, but field order does not change its
        /// initial value of 100.
        /// </summary>
        int _miniFace = 100;
        bool _AutoStartPrintServer = false;
        /// <summary>
        /// 自动启动后台打印服务
        /// </summary>
        public bool AutoStartPrintServer
        {
            get { return _AutoStartPrintServer; }
            set
            {
                if (_AutoStartPrintServer == value)
                    return;
                var before = _AutoStartPrintServer;
                _AutoStartPrintServer = value;
                var after = _AutoStartPrintServer;
                OnPropertyChanged(propertyName: "AutoStartPrintServer", before: before, after: after);
            }
        }
        /// <summary>
        /// fullwindow is the only boolean setting here that starts true, so a file lacking this key
        /// loads as true.
        /// </summary>
        bool _fullwindow = true;
        public bool fullwindow
        {
            get { return _fullwindow; }
            set
            {
                if (_fullwindow == value) return;
                var before = _fullwindow;
                _fullwindow = value;
                var after = _fullwindow;
                OnPropertyChanged(propertyName: "fullwindow", before: before, after: after);
            }
        }
        bool _OrderbyBusyDesk = false;
        /// <summary>
        /// 分单时桌台订单在前
        /// </summary>
        public bool OrderbyBusyDesk
        {
            get { return _OrderbyBusyDesk; }
            set
            {
                if (_OrderbyBusyDesk == value)
                    return;
                var before = _OrderbyBusyDesk;
                _OrderbyBusyDesk = value;
                var after = _OrderbyBusyDesk;
                OnPropertyChanged(propertyName: "OrderbyBusyDesk", before: before, after: after);
            }
        }
        bool _AutoKB = false;
        /// <summary>
        /// 自动启动软键盘程序
        /// </summary>
        public bool AutoKB
        {
            get { return _AutoKB; }
            set
            {
                if (_AutoKB == value)
                    return;
                var before = _AutoKB;
                _AutoKB = value;
                var after = _AutoKB;
                OnPropertyChanged(propertyName: "AutoKB", before: before, after: after);
            }
        }

        #endregion

        #region 小票设置
        bool _prnTicketFootNvLogo = false;
        /// <summary>
        /// 小票头去掉LOGO 
        /// </summary>
        public bool prnTicketFootNvLogo
        {
            get { return _prnTicketFootNvLogo; }
            set
            {
                if (_prnTicketFootNvLogo == value)
                    return;
                var before = _prnTicketFootNvLogo;
                _prnTicketFootNvLogo = value;
                var after = _prnTicketFootNvLogo;
                OnPropertyChanged(propertyName: "prnTicketFootNvLogo", before: before, after: after);
            }
        }
        /// <summary>
        /// 本机响应厨打 
        /// </summary>
        bool _UseLocalPrinter = false;
        public bool UseLocalPrinter
        {
            get { return _UseLocalPrinter; }
            set
            {
                if (_UseLocalPrinter == value)
                    return;
                var before = _UseLocalPrinter;
                _UseLocalPrinter = value;
                var after = _UseLocalPrinter;
                OnPropertyChanged(propertyName: "UseLocalPrinter", before: before, after: after);
            }
        }

        /// <summary>
        /// The setter accepts any string, including null, and stores it without a range or number
        /// check.
        /// </summary>
        string _DirectPrint_Port;
        /// <summary>
        /// 网口打印端口
        /// 端口支持：8001-8999
        /// </summary>
        public string DirectPrint_Port
        {
            get { return _DirectPrint_Port; }
            set
            {
                if (string.Equals(_DirectPrint_Port, value))
                    return;
                var before = _DirectPrint_Port;
                _DirectPrint_Port = value;
                var after = _DirectPrint_Port;
                OnPropertyChanged(propertyName: "DirectPrint_Port", before: before, after: after);
            }
        }


        /// <summary>
        /// 厨房打印机 
        /// </summary>
        string _cookPrinter;
        /// <summary>
        /// The printer name fields in this group start null. Json.NET writes them as null in a
        /// fresh file until one is set.
        /// </summary>
        public string cookPrinter
        {
            get { return _cookPrinter; }
            set
            {
                if (string.Equals(_cookPrinter, value))
                    return;
                var before = _cookPrinter;
                _cookPrinter = value;
                var after = _cookPrinter;
                OnPropertyChanged(propertyName: "cookPrinter", before: before, after: after);
            }
        }
        /// <summary>
        /// 厨房打印机II
        /// </summary>
        string _cookPrinterII;
        public string cookPrinterII
        {
            get { return _cookPrinterII; }
            set
            {
                if (string.Equals(_cookPrinterII, value))
                    return;
                var before = _cookPrinterII;
                _cookPrinterII = value;
                var after = _cookPrinterII;
                OnPropertyChanged(propertyName: "cookPrinterII", before: before, after: after);
            }
        }
        /// <summary>
        /// 吧台打印机
        /// </summary>
        string _barPrinter;
        public string barPrinter
        {
            get { return _barPrinter; }
            set
            {
                if (string.Equals(_barPrinter, value))
                    return;
                var before = _barPrinter;
                _barPrinter = value;
                var after = _barPrinter;
                OnPropertyChanged(propertyName: "barPrinter", before: before, after: after);
            }
        }
        /// <summary>
        /// 账单打印机
        /// </summary>
        string _InvoicePrinter;
        public string InvoicePrinter
        {
            get { return _InvoicePrinter; }
            set
            {
                if (string.Equals(_InvoicePrinter, value))
                    return;
                var before = _InvoicePrinter;
                _InvoicePrinter = value;
                var after = _InvoicePrinter;
                OnPropertyChanged(propertyName: "InvoicePrinter", before: before, after: after);
            }
        }
        /// <summary>
        /// order boss颜色设置 
        /// </summary>
        string _colordre;
        public string colordre
        {
            get { return _colordre; }
            set
            {
                if (string.Equals(_colordre, value))
                    return;
                var before = _colordre;
                _colordre = value;
                var after = _colordre;
                OnPropertyChanged(propertyName: "colordre", before: before, after: after);
            }
        }
        #endregion

        #region 标签打印设置

        /// <summary>
        /// Label printer settings start here. The integer defaults are plain numbers that this
        /// class neither checks nor converts, so any int, negative values included, is stored as
        /// given.
        /// </summary>
        string _tscPrinterName;
        /// <summary>
        /// TSC打印机名称
        /// </summary>
        public string tscPrinterName
        {
            get { return _tscPrinterName; }
            set {
                if (string.Equals(_tscPrinterName, value))
                    return;
                var before = _tscPrinterName;
                _tscPrinterName = value;
                var after = _tscPrinterName;
                OnPropertyChanged(propertyName: "tscPrinterName", before: before, after: after);
            }
        }
        /// <summary>
        /// 激活打印标签服务
        /// </summary>
        bool _ActiveTscLabel = false;
        public bool ActiveTscLabel
        {
            get { return _ActiveTscLabel; }
            set
            {
                if (_ActiveTscLabel == value)
                    return;
                var before = _ActiveTscLabel;
                _ActiveTscLabel = value;
                var after = _ActiveTscLabel;
                OnPropertyChanged(propertyName: "ActiveTscLabel", before: before, after: after);
            }
        }

        bool _tscUseFixedCodeName = false;
        /// <summary>
        /// 使用固定码名
        /// </summary>
        public bool tscUseFixedCodeName
        {
            get { return _tscUseFixedCodeName; }
            set
            {
                if(_tscUseFixedCodeName==value)
                    return;
                var before = _tscUseFixedCodeName;
                _tscUseFixedCodeName = value;
                var after = _tscUseFixedCodeName;
                OnPropertyChanged(propertyName: "tscUseFixedCodeName", before: before, after: after);
            }
        }

        int _tscX = 10;
        /// <summary>
        /// 标签X （ mm ）
        /// </summary>
        public int tscX
        {
            get { return _tscX; }
            set
            {
                if (_tscX == value)
                    return;
                var before = _tscX;
                _tscX = value;
                var after = _tscX;
                OnPropertyChanged(propertyName: "tscX", before: before, after: after);
            }
        }

        int _tscY = 5;
        /// <summary>
        /// 标签Y (mm)
        /// </summary>
        public int tscY
        {
            get { return _tscY; }
            set
            {
                if (_tscY == value)
                    return;
                var before = _tscY;
                _tscY = value;
                var after = _tscY;
                OnPropertyChanged(propertyName: "tscY", before: before, after: after);
            }
        }
        int _tscW = 40;
        /// <summary>
        /// 标签宽度 (mm)
        /// </summary>
        public int tscW
        {
            get { return _tscW; }
            set { 
                if (_tscW == value)
                    return;
                var before = _tscW;
                _tscW = value;
                var after = _tscW;
                OnPropertyChanged(propertyName: "tscW", before: before, after: after);
            }
        }

        int _tscH = 30;
        /// <summary>
        /// 标签高度 (mm)
        /// </summary>
        public int tscH
        {
            get { return _tscH; }
            set {
                if (_tscH == value)
                    return;
                var before = _tscH;
                _tscH = value;
                var after = _tscH;
                OnPropertyChanged(propertyName: "tscH", before: before, after: after);
            }
        }

        /// <summary>
        /// Like the other sizes in this group, the setter takes any int, and zero or negative
        /// values are saved unchanged.
        /// </summary>
        int _tscGap = 2;
        /// <summary>
        /// 标签间隔 (mm)
        /// </summary>
        public int tscGap
        {
            get { return _tscGap; }
            set 
            {
                if(_tscGap == value)
                    return;
                var before = _tscGap;
                _tscGap = value;
                var after = _tscGap;
                OnPropertyChanged(propertyName: "tscGap", before: before, after: after);
            }
        }
        int _tscSpeed = 4;
        /// <summary>
        /// TSC打印机速度
        /// </summary>
        public int tscSpeed
        {
            get { return _tscSpeed; }
            set {
                if (_tscSpeed == value)
                    return;
                var before = _tscSpeed;
                _tscSpeed = value;
                var after = _tscSpeed;
                OnPropertyChanged(propertyName: "tscSpeed", before: before, after: after);
            }
        }
        int _tscDENSITY = 7;
        /// <summary>
        /// TSC打印机浓度
        /// </summary>
        public int tscDENSITY
        {
            get { return _tscDENSITY; }
            set
            {
                if (_tscDENSITY == value)
                    return;
                var before = _tscDENSITY;
                _tscDENSITY = value;
                var after = _tscDENSITY;
                OnPropertyChanged(propertyName: "tscDENSITY", before: before, after: after);
            }    
        }
        int _tscDERECTION = 1;
        public int tscDERECTION
        {
            get { return _tscDERECTION; }
            set
            {
                if (_tscDERECTION == value)
                    return;
                var before = _tscDERECTION;
                _tscDERECTION = value;
                var after = _tscDERECTION;
                OnPropertyChanged(propertyName: "tscDERECTION", before: before, after: after);
            }
        }

        int _tscREFERENCE1 = 3;
        /// <summary>
        /// TSC打印机原点设置1
        /// </summary>
        public int tscREFERENCE1
        {
            get { return _tscREFERENCE1; }
            set
            {
                if (_tscREFERENCE1 == value)
                    return;
                var before = _tscREFERENCE1;
                _tscREFERENCE1 = value;
                var after = _tscREFERENCE1;
                OnPropertyChanged(propertyName: "tscREFERENCE1", before: before, after: after);
            }
        }
        int _tscREFERENCE2 = 3;
        /// <summary>
        /// TSC打印机原点设置2
        /// </summary>
        public int tscREFERENCE2
        {
            get { return _tscREFERENCE2; }
            set
            {
                if (_tscREFERENCE2 == value)
                    return;
                var before = _tscREFERENCE2;
                _tscREFERENCE2 = value;
                var after = _tscREFERENCE2;
                OnPropertyChanged(propertyName: "tscREFERENCE2", before: before, after: after);
            }
        }

        /// <summary>
        /// The default text mixes accented Latin and Chinese characters. File.WriteAllText writes
        /// UTF-8 and File.ReadAllText reads it back, so these characters survive a save and reload.
        /// </summary>
        string _tscTestName = "Español 商品 ñ Ñ á é í ó ú Á É Í Ó Ú";
        /// <summary>
        /// 标签品名
        /// </summary>
        public string tscTestName
        {
            get { return _tscTestName; }
            set
            {
                if (string.Equals(_tscTestName, value))
                    return;
                var before = _tscTestName;
                _tscTestName = value;
                var after = _tscTestName;
                OnPropertyChanged(propertyName: "tscTestName", before: before, after: after);
            }
        }

        /// <summary>
        /// The barcode is kept as a string, so its digits, leading zeros included, are saved
        /// exactly as typed rather than as a number.
        /// </summary>
        string _tscTestBarcode = "8416081901234";
        /// <summary>
        /// 标签条形码
        /// </summary>
        public string tscTestBarcode
        {
            get { return _tscTestBarcode; }
            set
            {
                if (string.Equals(_tscTestBarcode, value))
                    return;
                var before = _tscTestBarcode;
                _tscTestBarcode = value;
                var after = _tscTestBarcode;
                OnPropertyChanged(propertyName: "tscTestBarcode", before: before, after: after);
            }
        }
        /// <summary>
        /// 00 is just the integer 0, so this height starts at zero.
        /// </summary>
        int _tscBH = 00;
        /// <summary>
        /// 条码高度
        /// </summary>
        public int tscBH
        {
            get { return _tscBH; }
            set {
                if (_tscBH == value)
                    return;
                var before = _tscBH;
                _tscBH = value;
                var after = _tscBH;
                OnPropertyChanged(propertyName: "tscBH", before: before, after: after);
            }
        }
        int _tscBX = 300;
        /// <summary>
        /// 条码X位置
        /// </summary>
        public int tscBX
        {
            get { return _tscBX; }
            set
            {
                if (_tscBX == value)
                    return;
                var before = _tscBX;
                _tscBX = value;
                var after = _tscBX;
                OnPropertyChanged(propertyName: "tscBX", before: before, after: after);
            }
        }
        int _tscBY = 300;
        /// <summary>
        /// 条码Y位置
        /// </summary>
        public int tscBY
        {
            get { return _tscBY; }
            set {
                if (_tscBY == value)
                    return;
                var before = _tscBY;
                _tscBY = value;
                var after = _tscBY;
                OnPropertyChanged(propertyName: "tscBY", before: before, after: after);
            }
        }
        int _tscCX = 10;
        /// <summary>
        /// 商品名X位置
        /// </summary>
        public int tscCX
        {
            get { return _tscCX; }
            set {
                if (_tscCX == value)
                    return;
                var before = _tscCX;
                _tscCX = value;
                var after = _tscCX;
                OnPropertyChanged(propertyName: "tscCX", before: before, after: after);
            }   
        }
        int _tscCY = 100;
        /// <summary>
        /// 商品名位置Y
        /// </summary>
        public int tscCY
        {
            get { return _tscCY; }
            set {
                if (_tscCY == value)
                    return;
                var before = _tscCY;
                _tscCY = value;
                var after = _tscCY;
                OnPropertyChanged(propertyName: "tscCY", before: before, after: after);
            }
        }
        int _tscCH = 30;
        /// <summary>
        /// 商品名高度
        /// </summary>
        public int tscCH
        {
            get { return _tscCH; }
            set
            {
                if (_tscCH == value)
                    return;
                var before = _tscCH;
                _tscCH = value;
                var after = _tscCH;
                OnPropertyChanged(propertyName: "tscCH", before: before, after: after);
            }
        }
        int _tscPX = 160;
        /// <summary>
        /// 价格X位置
        /// </summary>
        public int tscPX
        {
            get { return _tscPX; }
            set {
                if (_tscPX == value)
                    return;
                var before = _tscPX;
                _tscPX = value;
                var after = _tscPX;
                OnPropertyChanged(propertyName: "tscPX", before: before, after: after);
            
            }
        }
        int _tscPY = 300;
        /// <summary>
        /// 价格Y位置
        /// </summary>
        public int tscPY
        {
            get { return _tscPY; }
            set {
                if (_tscPY == value)
                    return;
                var before = _tscPY;
                _tscPY = value;
                var after = _tscPY;
                OnPropertyChanged(propertyName: "tscPY", before: before, after: after);
            
            }
        }
        int _tscPH = 40;
        /// <summary>
        /// 价格高度
        /// </summary>
        public int tscPH
        {
            get { return _tscPH; }
            set { 
                if (_tscPH == value)
                    return;
                var before = _tscPH;
                _tscPH = value;
                var after = _tscPH;
                OnPropertyChanged(propertyName: "tscPH", before: before, after: after);
            }
        }
        /// <summary>
        /// Decimal default of 12.99. The setter below shows how values that are equal but have a
        /// different scale are handled.
        /// </summary>
        decimal _tscTestPrice = 12.99M;
        /// <summary>
        /// 标签价格
        /// </summary>
        public decimal tscTestPrice
        {
            get { return _tscTestPrice; }
            set
            {
                // decimal.Equals compares the numeric value and ignores scale. Setting 12.990
                // while 12.99 is stored returns here, so no save happens and the stored value
                // keeps two decimals.
                if(decimal.Equals(_tscTestPrice, value))
                    return;
                var before = _tscTestPrice;
                _tscTestPrice = value;
                var after = _tscTestPrice;
                OnPropertyChanged(propertyName: "tscTestPrice", before: before, after: after);
            }
        }

        /// <summary>
        /// Kept as text like the test barcode, so a leading zero would be preserved.
        /// </summary>
        string _tscTestUsercode = "901234";
        /// <summary>
        /// 标签操作员
        /// </summary>
        public string tscTestUsercode
        {
            get { return _tscTestUsercode; }
            set {
                if (string.Equals(_tscTestUsercode, value))
                    return;
                var before = _tscTestUsercode;
                _tscTestUsercode = value;
                var after = _tscTestUsercode;
                OnPropertyChanged(propertyName: "tscTestUsercode", before: before, after: after);  
            }
        }

        int _tscTestQty = 1;
        /// <summary>
        /// 标签打印份数
        /// </summary>
        public int tscTestQty
        {
            get { return _tscTestQty; }
            set {
                if (_tscTestQty == value)
                    return;
                var before = _tscTestQty;
                _tscTestQty = value;
                var after = _tscTestQty;
                OnPropertyChanged(propertyName: "tscTestQty", before: before, after: after);     
            }
        }

        /// <summary>
        /// The prefix starts null, while the suffix below starts with a currency sign, so a fresh
        /// file has a suffix and no prefix.
        /// </summary>
        string _tscPricePrefixChar;
        /// <summary>
        /// 价格前缀
        /// </summary>
        public string tscPricePrefixChar
        {
            get { return _tscPricePrefixChar; }
            set {
                if (string.Equals(_tscPricePrefixChar, value))
                    return;
                var before = _tscPricePrefixChar;
                _tscPricePrefixChar = value;
                var after = _tscPricePrefixChar;
                OnPropertyChanged(propertyName: "tscPricePrefixChar", before: before, after: after);
            }
        }
        string _tscPriceSuffixChar = "€";
        /// <summary>
        /// 价格后缀
        /// </summary>
        public string tscPriceSuffixChar
        {
            get { return _tscPriceSuffixChar; }
            set {
                if (string.Equals(_tscPriceSuffixChar, value))
                    return;
                var before = _tscPriceSuffixChar;
                _tscPriceSuffixChar = value;
                var after = _tscPriceSuffixChar;
                OnPropertyChanged(propertyName: "tscPriceSuffixChar", before: before, after: after);
            }
        }

        /// <summary>
        /// {TSE 类别文字}
        /// 文字是在0.12 mm的打印横向方向从上到下相对于内部字体签名
        /// </summary>
        int _tscH0 = 24;
        public int tscH0
        {
            get { return _tscH0; }
            set {
                if (_tscH0 == value)
                    return;
                var before = _tscH0;
                _tscH0 = value;
                var after = _tscH0;
                OnPropertyChanged(propertyName: "tscH0", before: before, after: after);
            }
        }

        /// <summary>
        /// The settings from here to the end of the label group have no doc comments. They follow
        /// the same store-then-save pattern with the defaults shown.
        /// </summary>
        int _tscY2 = 45;
        public int tscY2
        {
            get { return _tscY2; }
            set {
                if (_tscY2 == value)
                    return;
                var before = _tscY2;
                _tscY2 = value;
                var after = _tscY2;
                OnPropertyChanged(propertyName: "tscY2", before: before, after: after);

            }
        }
        int _tscY2Words = 20;
        public int tscY2Words
        {
            get { return _tscY2Words; }
            set {
                if (_tscY2Words == value)
                    return;
                var before = _tscY2Words;
                _tscY2Words = value;
                var after = _tscY2Words;
                OnPropertyChanged(propertyName: "tscY2Words", before: before, after: after);

            }
        }

        int _tscCY2 = 120;
        public int tscCY2
        {
            get { return _tscCY2; }
            set {
                if (_tscCY2 == value)
                    return;
                var before = _tscCY2;
                _tscCY2 = value;
                var after = _tscCY2;
                OnPropertyChanged(propertyName: "tscCY2", before: before, after: after);
            }
        }
        /// <summary>
        /// Starts at 0, like the barcode height above.
        /// </summary>
        int _tscCH2 = 0;
        public int tscCH2
        {
            get { return _tscCH2; }
            set {
                if (_tscCH2 == value)
                    return;
                var before = _tscCH2;
                _tscCH2 = value;
                var after = _tscCH2;
                OnPropertyChanged(propertyName: "tscCH2", before: before, after: after);
            }
        }

        int _tscColumn = 1;
        public int tscColumn
        {
            get { return _tscColumn; }
            set {
                if (_tscColumn == value)
                    return;
                var before = _tscColumn;
                _tscColumn = value;
                var after = _tscColumn;
                OnPropertyChanged(propertyName: "tscColumn", before: before, after: after);
            }
        }

        int _tscSensor = 0;
        public int tscSensor
        {
            get { return _tscSensor; }
            set {
                if (_tscSensor == value)
                    return;
                var before = _tscSensor;
                _tscSensor = value;
                var after = _tscSensor;
                OnPropertyChanged(propertyName: "tscSensor", before: before, after: after);

            }
        }
        /// <summary>
        /// Starts false like the other label switches and is saved on each change.
        /// </summary>
        bool _tscQrcode = false;
        public bool tscQrcode
        {
            get { return _tscQrcode; }
            set {
                if (_tscQrcode == value)
                    return;
                var before = _tscQrcode;
                _tscQrcode = value;
                var after = _tscQrcode;
                OnPropertyChanged(propertyName: "tscQrcode", before: before, after: after);

            }
        }

        int _tscColumnX = 430;
        public int tscColumnX
        {
            get { return _tscColumnX; }
            set {
                if (_tscColumnX == value)
                    return;
                var before = _tscColumnX;
                _tscColumnX = value;
                var after = _tscColumnX;
                OnPropertyChanged(propertyName: "tscColumnX", before: before, after: after);

            }
        }

        #endregion

        #region 电子发票
        /// <summary>The e-invoice settings of configWeb (EInvoiceCode, TicketBAICode, TicketBAI_API), as the config page last read them.</summary>
        public string EInvoiceCode
        {
            get { return _EInvoiceCode; }
            // These setters compare with ==, which for strings gives the same ordinal result as
            // string.Equals. They pass value as after because it now equals the stored field.
            set { if (_EInvoiceCode == value) return; var before = _EInvoiceCode; _EInvoiceCode = value; OnPropertyChanged(propertyName: "EInvoiceCode", before: before, after: value); }
        }
        private string _EInvoiceCode;

        public string TicketBAICode
        {
            get { return _TicketBAICode; }
            // Same compare, store and save sequence as EInvoiceCode, so a null-to-empty change
            // also saves here.
            set { if (_TicketBAICode == value) return; var before = _TicketBAICode; _TicketBAICode = value; OnPropertyChanged(propertyName: "TicketBAICode", before: before, after: value); }
        }
        private string _TicketBAICode;

        public string TicketBAI_API
        {
            get { return _TicketBAI_API; }
            // Same sequence again. Any string, including null, is stored without validation.
            set { if (_TicketBAI_API == value) return; var before = _TicketBAI_API; _TicketBAI_API = value; OnPropertyChanged(propertyName: "TicketBAI_API", before: before, after: value); }
        }
        private string _TicketBAI_API;
        #endregion
    }
}
