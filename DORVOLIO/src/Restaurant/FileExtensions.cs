/*
 * Opens Windows Explorer with a file selected, using Explorer's /select switch; the overloads
 * return their input so calls can be chained.
 */
using System.Diagnostics;
using System.IO;


namespace DORVOLIO.Restaurant
{

    public static class FileExtensions
    {
        public static string Locatefile(this string filePath)
        {
            Locatefile(new FileInfo(filePath));
            return filePath;
        }

        public static FileInfo Locatefile(this FileInfo t)
        {
            Process.Start("Explorer", "/select,\"" + t.FullName + "\"");
            return t;
        }

        public static void 浏览(string FilePath, string FileName)
        {
            // Joins the folder and file name with a backslash.
            Process.Start("Explorer", "/select,\"" + FilePath + "\\" + FileName + "\"");
        }

    }
}
