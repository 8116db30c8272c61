/*
 * Builds a CPCL label with two heading lines, a QR code and a footer, then sends it to one fixed
 * USB printer port through the ESC/POS writer helper.
 */
using Densen.DataAcces;
using FreeSql.Provider;

namespace DORVOLIO.Services
{
    public class PrinterCPCL
    {

        /// <summary>
        /// Each null argument falls back to a built-in default, but an empty string is kept and
        /// prints blank. The label closes with FORM and then PRINT.
        /// </summary>
        public static string QrCode_cpcl(string title, string title2, string foot, string qrcode)

        {
            string print =
                $"! 10 200 200 400 1\r\n" +
                $"BEEP 1\r\n" +
                $"PW 380\r\n" +
                $"CENTER\r\n" +
                $"TEXT 10 2 10 40 {title ?? "Demo Bar"}\r\n" +
                $"TEXT 12 3 10 75 {title2 ?? "Sample Menu"}\r\n" +
                $"TEXT 10 2 10 350 {foot ?? "eMenu"}\r\n" +
                $"B QR 30 150 M 2 U 5\r\n" +
                $"MA,{qrcode ?? "https://menu.example/1121"}\r\n" +
                $"ENDQR\r\n" +
                $"FORM\r\n" +
                $"PRINT\r\n";
            return print;
        }
        
        public static void Print(string title, string title2, string foot, string qrcode)
        {

            string portName = "USB\\VID_20D1&PID_7008\\BMAU3221161362";
            string QrCode_cpclString = QrCode_cpcl(title, title2, foot, qrcode);

            // The writer receives only the finished command text, so the whole label is built
            // before anything is sent.
            Printer_ESC_POS.ESC_POS_WriteD(QrCode_cpclString, portName, false, null);
        }
        public PrinterCPCL()
        {
        }

    }
}
