/*
 * Plain data holders for a TSC label printer: LabelTSC carries one label's field values as
 * strings, and OptionTSC holds a layout profile with page size, speed, density, sensor and column
 * settings, plus one nested settings object per printed field. The per-field settings share
 * OptionTSCtextBase for position, font height, rotation, style, underline and face name. Barcodes
 * use the separate OptionTSCBarcode. No class here contains logic; constructors only assign
 * values. Property initializers run before constructor bodies, so a constructor overrides only the
 * properties it assigns and every other property keeps its initializer default.
 */
using Newtonsoft.Json;
using System.ComponentModel;

namespace DORVOLIO.Models.Printers
{
    /// <summary>
    /// TSC标签打印
    /// </summary>
    public class LabelTSC
    {
        /// <summary>
        /// Leaves every property null, so the caller has to fill in the fields it wants printed.
        /// </summary>
        public LabelTSC()
        {
        }

        /// <param name="Title">店名</param>
        /// <param name="Name">商品</param>
        /// <param name="Barcode">条码</param>
        /// <param name="Usercode">编号</param>
        /// <param name="Price">价格</param>
        /// <param name="Quantity">数量</param>
        public LabelTSC(string Name, string Barcode, string Price, string Quantity, string Usercode,string Title=null, string Remark = null, string Foot1Item = null, string Foot2Item = null)
        {
            // Values are stored exactly as passed, with no trimming or validation. Price and
            // Quantity stay strings, so no numeric parsing or formatting happens here. Title,
            // Remark and both footers stay null unless given.
            this.Title = Title;
            this.Name = Name;
            this.Barcode = Barcode;
            this.Usercode = Usercode;
            this.Price = Price;
            this.Quantity = Quantity;
            this.Remark = Remark;
            this.Foot1Item = Foot1Item;
            this.Foot2Item = Foot2Item;
        }

        [DisplayName("店名")]
        public string Title { get; set; }

        [DisplayName("商品名称")]
        public string Name { get; set; }

        [DisplayName("条码")]
        public string Barcode { get; set; }
        [DisplayName("编号")]
        public string Usercode { get; set; }
        [DisplayName("价格")]
        public string Price { get; set; }

        [DisplayName("数量")]
        public string Quantity { get; set; }
       
        [DisplayName("备注")]
        public string Remark { get; set; }
        [DisplayName("票脚1")]
        public string Foot1Item { get; set; }
        [DisplayName("票脚2")]
        public string Foot2Item { get; set; }
       
    }

    /// <summary>
    /// 标签信息
    /// </summary>
    public class OptionTSC
    {
        /// <summary>
        /// Width and Height default to 40 by 24. Like Speed and Density, these defaults are used
        /// only when no constructor overrides them.
        /// </summary>
        [DisplayName("标签宽度")]
        public decimal Width { get; set; } = 40;
        [DisplayName("标签高度")]
        public decimal Height { get; set; } = 24;
        [DisplayName("打印速度[4]")]
        public int Speed { get; set; } = 4;
        [DisplayName("字体浓度[7]")]
        public int Density { get; set; } = 7;
       
        /// <summary>
        /// TscColumn defaults to one column. TscColumnX holds the horizontal offset between
        /// columns, with a default of 430.
        /// </summary>
        [DisplayName("列数")]
        public int TscColumn { get; set; } = 1;
        [DisplayName("列偏移")]
        public int TscColumnX  { get; set; } = 430;

        /// <summary>
        /// 标签文本
        /// </summary>
        [特性2(子类 = true)]
        [DisplayName("店名")]
        public OptionTSCtext TitleItem { get; set; } = new OptionTSCtext(10,170, 24);

        /// <summary>
        /// 商品名称
        /// </summary>
        [特性2(子类 = true)]
        [DisplayName("品名")]
        public OptionTSCtextName NameItem { get; set; } = new OptionTSCtextName(10, 15, 24, 35, 15);

        /// <summary>
        /// 条码
        /// </summary>
        [特性2(子类 = true)]
        [DisplayName("条码")]
        public OptionTSCBarcode BarcodeItem { get; set; } = new OptionTSCBarcode(10, 60, 45);
        /// <summary>
        /// The default price box has an empty prefix and a "€" suffix. A price object made with the
        /// parameterless constructor instead has a null prefix, because TscPricePrefixChar has no
        /// initializer.
        /// </summary>
        [特性2(子类 = true)]
        [DisplayName("价格")]
        public OptionTSCtextPrice PriceItem { get; set; } = new OptionTSCtextPrice(140, 140, 50,"","€");

        /// <summary>
        /// The constructor's fourth argument is y2 and its fifth is h2, so this default sets LineY2
        /// = 120 and LineH2 = 0.
        /// </summary>
        [特性2(子类 = true)]
        [DisplayName("编号")]
        public OptionTSCtextUsercode UsercodeItem { get; set; } = new OptionTSCtextUsercode(10,140,20,120,0);

        /// <summary>
        /// Foot1Item, Foot2Item and TitleItem all default to X 10, Y 170, height 24. They print on
        /// top of each other unless a profile moves them.
        /// </summary>
        [特性2(子类 = true)]
        [DisplayName("票脚1")]
        public OptionTSCtext Foot1Item{ get; set; } = new OptionTSCtext(10,170,24);
        [特性2(子类 = true)]
        [DisplayName("票脚2")]
        public OptionTSCtext Foot2Item { get; set; } = new OptionTSCtext(10,170,24);
       
        /// <summary>
        /// Keeps every initializer default, including the preset field layouts above.
        /// </summary>
        public OptionTSC()
        {
        }

        /// <summary>
        /// Sets only ProfileName. All layout and printer values keep their defaults.
        /// </summary>
        public OptionTSC(string profileName)
        {
            ProfileName = profileName;
        }

        /// <summary>
        /// Overrides Width, Height, Speed, Density and Sensor. Sensor has no initializer, so the
        /// other constructors leave it at 0.
        /// </summary>
        public OptionTSC(decimal width, decimal height, int speed, int density, int sensor)
        {
            Width = width;
            Height = height;
            Speed = speed;
            Density = density;
            Sensor = sensor;
        }

        [特性2(说明性文字 =true)]
        [DisplayName("打印机设置")]
        public string MarkInfo { get; set; }
        [DisplayName("配置文件名称")]
        public string ProfileName { get; set; }
        [DisplayName("打印机名称")]
        public string TscPrinterName { get; set; }
        /// <summary>
        /// 间距[0]/黑標[1]
        /// </summary>
        [DisplayName("间距[0]/黑標[1]")]
        public int Sensor { get; set; }

        /// <summary>
        /// 标签间距[0]
        /// </summary>
        [DisplayName("标签间距[0]")]
        public decimal Vertical { get; set; } = 0;
        /// <summary>
        /// Vertical and Offset both default to 0 when no value is set.
        /// </summary>
        [DisplayName("调整[0]")]
        public decimal Offset { get; set; } = 0;


        /// <summary>
        /// Defaults to false because it has no initializer.
        /// </summary>
        [DisplayName("二维码/Code128")]
        public bool TscQrcode { get; set; }


        /// <summary>
        /// With the parameterless constructor, X, Y and Height stay 0 and the remaining properties
        /// take their initializers.
        /// </summary>
        public class OptionTSCBarcode
        {
            public OptionTSCBarcode()
            {
            }

            /// <summary>
            /// Yype, Readable, Potation, Narrow and Wide get the same values as their initializers,
            /// so only x, y and height vary between instances.
            /// </summary>
            public OptionTSCBarcode(int x, int y, int height)
            {
                X = x;
                Y = y;
                Yype = "128";
                Height = height;
                Readable = 1;
                Potation = 0;
                Narrow = 2;
                Wide = 2;
            }

            /// <summary>
            /// 坐标X
            /// </summary>
            [DisplayName("坐标X")]
            public int X { get; set; }
            [DisplayName("坐标Y")]
            public int Y { get; set; }
            /// <summary>
            /// 条码类型
            /// </summary>
            [DisplayName("条码类型,128,QRCODE")]
            public string Yype { get; set; } = "128";
            /// <summary>
            /// 打印条码文本信息
            /// </summary>
            [DisplayName("打印条码文本信息")]
            public int Readable { get; set; } = 1;
            /// <summary>
            /// 旋转的角度
            /// </summary>
            [DisplayName("旋转的角度[0]")]
            public int Potation { get; set; } = 0;
            /// <summary>
            /// 条码高度
            /// </summary>
            [DisplayName("条码高度")]
            public int Height { get; set; }
            /// <summary>
            /// 宽窄比例
            /// </summary>
            [DisplayName("宽窄比例[2]")]
            public int Narrow { get; set; } = 2;
            /// <summary>
            /// 宽窄比例
            /// </summary>
            [DisplayName("宽窄比例[2]")]
            public int Wide { get; set; } = 2;
        }

        /// <summary>
        /// Adds a second-line Y position and a character count to the base text settings. The
        /// default (10, 15, 24, 35, 15) puts the first line at Y 15 and the second at Y 35, with a
        /// limit of 15 characters. No wrapping happens inside this class.
        /// </summary>
        public class OptionTSCtextName : OptionTSCtextBase
        {
            public OptionTSCtextName() { }
            /// <summary>
            /// Parameter order is x, y, fontheight, y2, y2Words. Font height comes before the
            /// second-line values.
            /// </summary>
            public OptionTSCtextName(int x, int y,int fontheight,int y2,int y2Words)
            {
                X = x;
                Y = y;
                TscY2 = y2;
                TscY2Words = y2Words;
                Fontheight = fontheight;
                Rotation = 0;
                Fontstyle = 2;
                Fontunderline = 0;
                SzFaceName = "黑体";
            }

            
            [DisplayName("第二行Y坐标")]
            [特性2(Order = 1)]
            public int TscY2 { get; set; }

            /// <summary>
            /// 如果名称超过，则换行
            /// </summary>
            [DisplayName("截断字符数")]
            [特性2(Order = 1)]
            public int TscY2Words { get; set; }
        }

        public class OptionTSCtextPrice: OptionTSCtextBase
        {
            /// <summary>
            /// Leaves the prefix null and keeps the "€" suffix from its initializer.
            /// </summary>
            public OptionTSCtextPrice()
            {
            }

            public OptionTSCtextPrice(int x, int y, int fontheight,string PreChar,string SufChar)
            {
                X = x;
                Y = y;
                TscPricePrefixChar = PreChar;
                // Overwrites the suffix initializer with whatever is passed, including null.
                TscPriceSuffixChar = SufChar;
                Fontheight = fontheight;
                Rotation = 0;
                Fontstyle = 2;
                Fontunderline = 0;
                SzFaceName = "黑体";
            }

            
            [DisplayName("价格前缀")]
            [特性2(Order = 1)]
            public string TscPricePrefixChar { get; set; }
            [DisplayName("价格后缀")]
            [特性2(Order = 1)]
            public string TscPriceSuffixChar { get; set; } = "€";
        }

        /// <summary>
        /// The fixed-code, test code and P1/P2 flags are never set by either constructor. They stay
        /// false or null until assigned.
        /// </summary>
        public class OptionTSCtextUsercode: OptionTSCtextBase
        {
            public OptionTSCtextUsercode()
            {
            }

            /// <summary>
            /// The fourth argument becomes LineY2 and the fifth becomes LineH2, which is the
            /// reverse of the property order above.
            /// </summary>
            public OptionTSCtextUsercode(int x, int y, int fontheight,int y2,int h2)
            {
                X = x;
                Y = y;
                LineH2 = h2;
                LineY2 = y2;
                Fontheight = fontheight;
                Rotation = 0;
                Fontstyle = 2;
                Fontunderline = 0;
                SzFaceName = "黑体";
            }

            
            [DisplayName("横线高度")]
            [特性2(Order = 1)]
            public int LineH2 { get; set; }
            [DisplayName("横线Y")]
            [特性2(Order = 1)]
            public int LineY2 { get; set; }
            [DisplayName("使用固定编号")]
            [特性2(Order = 1)]
            public bool TscUseFixedCodeName { get; set; }
            [DisplayName("固定编号")]
            [特性2(Order = 1)]
            public string TscTestUsercode { get; set; }

            [DisplayName("打印价格1和价格2")]
            [特性2(Order = 1)]
            public bool BarCodeUseP1andP2 { get; set; }
        }

        /// <summary>
        /// Plain text field that only fixes position and font height. Title and both footers use
        /// it.
        /// </summary>
        public class OptionTSCtext: OptionTSCtextBase
        {
            public OptionTSCtext() { }
            /// <summary>
            /// The remaining assignments repeat the base initializers, so the result is the same as
            /// setting only x, y and fontheight.
            /// </summary>
            public OptionTSCtext(int x, int y, int fontheight)
            {
                X = x;
                Y = y;
                Fontheight = fontheight;
                Rotation = 0;
                Fontstyle = 2;
                Fontunderline = 0;
                SzFaceName = "黑体";
            }
        }
        /// <summary>
        /// Every derived constructor with parameters reassigns Rotation 0, Fontstyle 2,
        /// Fontunderline 0 and the same face name, matching these initializers. The parameterless
        /// and parameterized paths therefore differ only in position and font-specific values.
        /// </summary>
        public class OptionTSCtextBase
        {
            /// <summary>
            /// 坐标X
            /// </summary>
            [DisplayName("坐标X")]
            public int X { get; set; }
            [DisplayName("坐标Y")]
            public int Y { get; set; }
            [DisplayName("字体高度")]
            public int Fontheight { get; set; }
            /// <summary>
            /// 旋转的角度
            /// </summary>
            [DisplayName("旋转的角度")]
            public int Rotation { get; set; } = 0;
            /// <summary>
            /// 字体类型
            /// </summary>
            [DisplayName("字体类型[2粗体]")]
            public int Fontstyle { get; set; } = 2;


            /// <summary>
            /// Defaults to 0, with no underline.
            /// </summary>
            [DisplayName("下划线[0]")]
            public int Fontunderline { get; set; } = 0;

            /// <summary>
            /// 逻辑字体名称
            /// </summary>
            [DisplayName("字体[黑体]")]
            public string SzFaceName { get; set; } = "黑体"; //逻辑字体名称
        }

        
        
    }
}
