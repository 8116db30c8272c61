// Plain stand-in for the TSC label printer (WindowsFormsPrint.TSCLIB_DLL over the Windows-only TSCLIB.dll), a device.
// Only the member the VB app calls: printBarCode. Each label goes as one tab-separated line
// (printer, empty for the default one, then name, barcode, price, quantity, remark) to tsc_labels.txt in the folder named by the environment variable
// TSCLIB_OUT, or in the temporary folder.
using System;
using System.IO;

namespace WindowsFormsPrint
{
    public static class TSCLIB_DLL
    {
        /// <summary>Prints one label from {name, barcode, price, quantity, remark}; printer null means the default one.</summary>
        public static void printBarCode(string[] label, string printer = null)
        {
            var dir = Environment.GetEnvironmentVariable("TSCLIB_OUT");
            if (string.IsNullOrEmpty(dir)) dir = Path.GetTempPath();
            Directory.CreateDirectory(dir);
            File.AppendAllText(Path.Combine(dir, "tsc_labels.txt"),
                (printer ?? "") + "\t" + string.Join("\t", label ?? new string[0]) + Environment.NewLine);
        }
    }
}
