using DORVOLIO.Restaurant;
using System;
using System.IO;
using System.Net.Sockets;
using System.Text;

namespace DORVOLIO.Services
{
    /// <summary>
    /// ESC/POS text printer on the network. A printer is named "host", "host:port" or
    /// "host:port:columns"; without a port the given default (9100) is used. Command strings
    /// carry the control bytes as chars below 0x80; a raw byte of 0x80 or more is kept as
    /// U+F700 + byte (see Raw) so that the text encoding does not change it.
    /// </summary>
    public static class Printer_ESC_POS
    {
        const string ESC = "\u001B", GS = "\u001D", FS = "\u001C";
        const string Init = ESC + "@";
        const string Left = ESC + "a\0", Center = ESC + "a\u0001", Right = ESC + "a\u0002";
        const string BoldOn = ESC + "!\u0008", BoldOff = ESC + "!\0";
        const string Cut = ESC + "d\u0004" + GS + "VA\u0003";

        static string Raw(int b) => b < 0x80 ? ((char)b).ToString() : ((char)(0xF700 + b)).ToString();

        /// <summary>GS ! n before the text: 0 normal, 1 double height, 2 double width, 3 both.</summary>
        public static string SetFontSize(string text, int size)
        {
            int n = size switch { 1 => 0x01, 2 => 0x10, 3 => 0x11, _ => 0x00 };
            return GS + "!" + Raw(n) + text;
        }

        /// <summary>Prints NV logo 1 (FS p 1 0) in front of the text.</summary>
        public static string PrnNVlogo(string text) => Center + FS + "p\u0001\0" + Left + text;

        /// <summary>
        /// QR code (GS ( k): module size, error level 0..3 (L, M, Q, H), model 1 or 2, alignment
        /// 0 left, 1 centre, 2 right.
        /// </summary>
        public static string QrCode(string data, int size, int errorLevel = 0, int model = 2, int align = 1)
        {
            data ??= "";
            int len = Encoding.UTF8.GetByteCount(data) + 3;
            var sb = new StringBuilder();
            sb.Append(ESC + "a" + Raw(Math.Max(0, Math.Min(2, align))));
            sb.Append(GS + "(k\u0004\0" + "1A" + Raw(model == 1 ? 49 : 50) + "\0");
            sb.Append(GS + "(k\u0003\0" + "1C" + Raw(Math.Max(1, Math.Min(16, size))));
            sb.Append(GS + "(k\u0003\0" + "1E" + Raw(48 + Math.Max(0, Math.Min(3, errorLevel))));
            sb.Append(GS + "(k" + Raw(len % 256) + Raw(len / 256) + "1P0");
            foreach (var b in Encoding.UTF8.GetBytes(data)) sb.Append(Raw(b));
            sb.Append(GS + "(k\u0003\0" + "1Q0");
            sb.Append(Left);
            return sb.ToString();
        }

        /// <summary>
        /// Builds one ticket: the optional title (in titleSize), the logo, the header, the body,
        /// the total (right, double height) and the foot, then feeds and cuts. With cmdsOnly the
        /// command is only returned; otherwise it is also sent, and Message holds the send error
        /// or "".
        /// </summary>
        public static Rservice.PrintCommand PrnTicket(Rservice service, string logo, string header, string body, string total, string foot,
            string printer, string port, bool headCenter, bool footCenter, bool useGBK, int titleSize, string title, bool cmdsOnly)
        {
            var sb = new StringBuilder(Init);
            if (!string.IsNullOrEmpty(title)) sb.Append(Center + SetFontSize(title, titleSize) + "\r\n" + SetFontSize("", 0) + Left);
            if (!string.IsNullOrEmpty(logo)) sb.Append(logo).Append("\r\n");
            if (!string.IsNullOrEmpty(header)) sb.Append((headCenter ? Center + BoldOn : "") + header + "\r\n" + BoldOff + Left);
            if (!string.IsNullOrEmpty(body)) sb.Append(body).Append("\r\n");
            if (!string.IsNullOrEmpty(total)) sb.Append(Right + SetFontSize(total, 1) + "\r\n" + SetFontSize("", 0) + Left);
            if (!string.IsNullOrEmpty(foot)) sb.Append((footCenter ? Center : "") + foot + "\r\n" + Left);
            sb.Append(Cut);
            var command = sb.ToString();
            if (cmdsOnly) return new Rservice.PrintCommand(printer, command);
            return new Rservice.PrintCommand(printer, command, Send(printer, port, command, useGBK));
        }

        /// <summary>
        /// Prints a plain text (printer test). Returns "" when sent, otherwise "ERR:" and the error text.
        /// </summary>
        public static string PrintTicketEscpos(string printer, string text, DateTime orderDate, DateTime printDate, bool cut, string model,
            int columns, int columns2, bool useGBK, int titleSize, object logo, string title, bool bold, bool center, bool openDrawer,
            bool qrCode, bool nvLogo, bool beep, int feedLines)
        {
            var sb = new StringBuilder(Init);
            if (nvLogo) sb.Append(PrnNVlogo(""));
            if (!string.IsNullOrEmpty(title)) sb.Append(Center + SetFontSize(title, titleSize) + "\r\n" + SetFontSize("", 0) + Left);
            sb.Append((center ? Center : "") + (bold ? BoldOn : "") + text + "\r\n" + BoldOff + Left);
            sb.Append(printDate.ToString("dd/MM/yyyy HH:mm:ss")).Append("\r\n");
            if (!string.IsNullOrEmpty(model)) sb.Append(model).Append(" ").Append(columns).Append("\r\n");
            if (qrCode) sb.Append(QrCode(text, 6));
            if (openDrawer) sb.Append(ESC + "p\0\u0019" + Raw(250));
            if (beep) sb.Append(ESC + "B\u0002\u0002");
            sb.Append(ESC + "d" + Raw(Math.Max(0, Math.Min(255, feedLines))));
            if (cut) sb.Append(GS + "VA\u0003");
            var error = Send(printer, "9100", sb.ToString(), useGBK);
            return error == "" ? "" : "ERR:" + error;
        }

        /// <summary>Opens the cash drawer (ESC p 0 25 250).</summary>
        public static void Prn_pulse(string printer) => Send(printer, "9100", ESC + "p\0\u0019" + Raw(250), false);

        /// <summary>
        /// Writes data as it is: over TCP when the port names a network printer, otherwise to the
        /// port name as a device or file path.
        /// </summary>
        public static void ESC_POS_WriteD(string data, string portName, bool useGBK, Encoding encoding)
        {
            var bytes = ToBytes(data, useGBK, encoding);
            if (portName.IndexOf('\\') < 0 && portName.IndexOf('/') < 0)
                SendBytes(portName, "9100", bytes);
            else
                using (var fs = new FileStream(portName, FileMode.OpenOrCreate, FileAccess.Write)) fs.Write(bytes, 0, bytes.Length);
        }

        static string Send(string printer, string port, string command, bool useGBK)
        {
            try
            {
                SendBytes(printer, port, ToBytes(command, useGBK, null));
                return "";
            }
            catch (Exception ex)
            {
                return ex.Message;
            }
        }

        static void SendBytes(string printer, string port, byte[] bytes)
        {
            if (string.IsNullOrWhiteSpace(printer)) throw new ArgumentException("no printer");
            var parts = printer.Trim().Split(':');
            var p = parts.Length > 1 && int.TryParse(parts[1], out var n) && n > 99 ? n : int.TryParse(port, out var d) ? d : 9100;
            using (var client = new TcpClient())
            {
                client.SendTimeout = 5000;
                if (!client.ConnectAsync(parts[0], p).Wait(5000)) throw new TimeoutException($"{parts[0]}:{p}");
                using (var stream = client.GetStream()) stream.Write(bytes, 0, bytes.Length);
            }
        }

        static Encoding TextEncoding(bool useGBK)
        {
            try { return Encoding.GetEncoding(useGBK ? 936 : 1252); }
            catch { return Encoding.GetEncoding(28591); }
        }

        static byte[] ToBytes(string text, bool useGBK, Encoding encoding)
        {
            encoding ??= TextEncoding(useGBK);
            var ms = new MemoryStream();
            var run = new StringBuilder();
            void Flush() { if (run.Length > 0) { var b = encoding.GetBytes(run.ToString()); ms.Write(b, 0, b.Length); run.Clear(); } }
            foreach (var c in text ?? "")
            {
                if (c >= '\uF780' && c <= '\uF7FF') { Flush(); ms.WriteByte((byte)(c - 0xF700)); }
                else run.Append(c);
            }
            Flush();
            return ms.ToArray();
        }
    }
}
