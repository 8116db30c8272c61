// Stand-in for DSAPI.dll, an outside library that no registry serves. Only the members the VB app calls:
// DS密法.解密 (used by the licence check) and 图形图像.彩色文字图像 (outlined text drawn on a product tile).
// 解密 decrypts nothing: it returns an empty text, so the licence check finds no licence and stays in force.
using System.Drawing;
using System.Drawing.Drawing2D;
using System.Drawing.Text;

namespace DSAPI
{
    public class DS密法
    {
        /// <summary>Gives no plain text for any input (an empty string), so nothing read through it can pass as a licence.</summary>
        public string 解密(string 密文, string 密钥) => "";
    }
}

namespace DSAPI.图形图像
{
    /// <summary>Draws 代码文本 in 字体 and 文字颜色 on a transparent canvas of 画布尺寸, optionally outlined.</summary>
    public class 彩色文字图像
    {
        public Size 画布尺寸 { get; set; } = new Size(100, 30);
        public bool 绘制描边 { get; set; }
        public Color 描边颜色 { get; set; } = Color.Black;
        public Point 左上角偏移量 { get; set; }
        public TextRenderingHint 文字清晰度 { get; set; } = TextRenderingHint.AntiAlias;
        public Font 字体 { get; set; } = SystemFonts.DefaultFont;
        public Color 文字颜色 { get; set; } = Color.Black;
        public string 代码文本 { get; set; } = "";

        public Image 输出图像
        {
            get
            {
                var bmp = new Bitmap(System.Math.Max(1, 画布尺寸.Width), System.Math.Max(1, 画布尺寸.Height));
                using (var g = Graphics.FromImage(bmp))
                {
                    g.SmoothingMode = SmoothingMode.AntiAlias;
                    g.TextRenderingHint = 文字清晰度;
                    if (!绘制描边)
                    {
                        using (var b = new SolidBrush(文字颜色)) g.DrawString(代码文本 ?? "", 字体, b, 左上角偏移量);
                        return bmp;
                    }
                    using (var path = new GraphicsPath())
                    using (var pen = new Pen(描边颜色, 3) { LineJoin = LineJoin.Round })
                    using (var b = new SolidBrush(文字颜色))
                    {
                        var emSize = g.DpiY * 字体.SizeInPoints / 72f;
                        path.AddString(代码文本 ?? "", 字体.FontFamily, (int)字体.Style, emSize, 左上角偏移量, StringFormat.GenericDefault);
                        g.DrawPath(pen, path);
                        g.FillPath(b, path);
                    }
                }
                return bmp;
            }
        }
    }
}
