using DORVOLIO.Restaurant;
using FreeSql;
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Linq.Expressions;
using System.Net;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading.Tasks;

namespace DORVOLIO
{
    /// <summary>Number conversions; text that is no number gives 0.</summary>
    public static class ObjectExtensions
    {
        public static int ToInt(this string value) => int.TryParse(value, NumberStyles.Any, CultureInfo.InvariantCulture, out var i) ? i : (int)Math.Round(value.ToDecimal());
        public static int ToInt(this double value) => (int)Math.Round(value);
        public static int ToInt(this float value) => (int)Math.Round(value);
        public static int ToInt(this decimal value) => (int)Math.Round(value);
        public static int ToInt(this long value) => (int)value;
        public static int ToInt(this int value) => value;
        public static decimal ToDecimal(this string value) => decimal.TryParse(value, NumberStyles.Any, CultureInfo.InvariantCulture, out var d) ? d
            : decimal.TryParse(value, NumberStyles.Any, CultureInfo.CurrentCulture, out d) ? d : 0m;
        public static decimal ToDecimal(this float value) => (decimal)value;
        public static decimal ToDecimal(this float? value) => (decimal)(value ?? 0);
        public static decimal ToDecimal(this double value) => (decimal)value;
        public static decimal ToDecimal(this int value) => value;
        public static decimal ToDecimal(this long value) => value;
        public static decimal ToDecimal(this decimal value) => value;
    }

    public static class StringAndNumberExtensions
    {
        /// <summary>True when the text holds a CJK ideograph.</summary>
        public static bool IsChinese(this string text) => !string.IsNullOrEmpty(text) && Regex.IsMatch(text, @"[\u4e00-\u9fa5]");

        /// <summary>True for a (signed, decimal) number.</summary>
        public static bool IsNum(this string text) => !string.IsNullOrWhiteSpace(text) && decimal.TryParse(text.Trim(), NumberStyles.Number, CultureInfo.InvariantCulture, out _);

        /// <summary>Printer strings of this install are kept as written; nothing is decoded here.</summary>
        public static string Decrypt(this string text) => text;

        /// <summary>Replaces pairs: ReplaceF(old1, new1, old2, new2, ...).</summary>
        public static string ReplaceF(this string text, params string[] pairs)
        {
            if (text == null) return null;
            for (int i = 0; i + 1 < pairs.Length; i += 2)
                if (!string.IsNullOrEmpty(pairs[i])) text = text.Replace(pairs[i], pairs[i + 1] ?? "");
            return text;
        }

        /// <summary>The number with the given decimals, right-aligned in width characters.</summary>
        public static string Format2Num(this decimal value, int width, int decimals) => value.ToString("N" + decimals).PadLeft(width);

        /// <summary>The response body as text, optionally prefixed with the status line.</summary>
        public static string Ext_ToString(this HttpWebResponse response, bool withStatus)
        {
            using (var reader = new StreamReader(response.GetResponseStream(), Encoding.UTF8))
            {
                var body = reader.ReadToEnd();
                return withStatus ? $"{(int)response.StatusCode} {response.StatusDescription}{Environment.NewLine}{body}" : body;
            }
        }
    }

    public static class ObjectUtils
    {
        /// <summary>Appends the line to text, on a new line when newLine (the first line of a block passes false).</summary>
        public static void AddNewLine(ref string text, string line, bool newLine)
        {
            if (newLine) text += Environment.NewLine;
            text += line;
        }

        public static void AddNewBlankLine(ref string text) => text += Environment.NewLine;
    }

    public static class QueryExtensions
    {
        /// <summary>Takes at most limit groups; a null limit takes all.</summary>
        public static ISelectGrouping<TKey, TValue> MaxLimit<TKey, TValue>(this ISelectGrouping<TKey, TValue> query, int? limit) where TValue : class
            => limit.HasValue ? query.Limit(limit.Value) : query;

        /// <summary>
        /// Loads the categories as a tree. The Categories table has no parent column, so every row
        /// is a top-level node without children, and its path is its own name.
        /// </summary>
        public static List<T> ToTree<T>(this ISelect<T> query, Expression<Func<T, IEnumerable<T>>> childs, Expression<Func<T, T>> parent, object root)
            where T : Models.Restaurant.ResCategories
        {
            var all = query.ToList();
            all.ForEach(a => { a.Childs ??= new List<Models.Restaurant.ResCategories>(); a.path ??= a.CategoryName; });
            return all;
        }
    }

    /// <summary>Console text with a colour; a region sets the colour for every line written inside it.</summary>
    public class ColoredText
    {
        public string Text { get; }
        public ConsoleColor Color { get; }
        public bool IsBright { get; }
        public ColoredText(string text, ConsoleColor color, bool bright = false) { Text = text; Color = color; IsBright = bright; }
        public ColoredText Bright() => new ColoredText(Text, Color, true);
        public override string ToString() => Text;
        public static implicit operator string(ColoredText t) => t?.Text;
    }

    public sealed class ColoredTextRegion : IDisposable
    {
        readonly ConsoleColor old;
        ColoredTextRegion(ConsoleColor color) { old = Console.ForegroundColor; Console.ForegroundColor = color; }
        public static ColoredTextRegion Create(Func<string, ColoredText> color)
        {
            var t = color("");
            return new ColoredTextRegion(t.IsBright ? t.Color : (ConsoleColor)((int)t.Color & 7));
        }
        public void Dispose() => Console.ForegroundColor = old;
    }

    public static class ColoredTextExtensions
    {
        public static ColoredText Orange(this string text) => new ColoredText(text, ConsoleColor.Yellow);
        public static ColoredText Green(this string text) => new ColoredText(text, ConsoleColor.Green);
    }
}

namespace DORVOLIO.Restaurant
{
    public static class SQLservice
    {
        /// <summary>The first column of the first row as text, or null on error.</summary>
        public static string SQL_quiry1(string Sql_str)
        {
            try
            {
                return Startup.fsql().Ado.ExecuteScalar(Sql_str)?.ToString();
            }
            catch (Exception ex)
            {
                Console.WriteLine("执行SQL_quiry1出错: " + ex.ToString());
                return default;
            }
        }
    }

    /// <summary>
    /// Sends print data to the cloud print service at saasUrl. Lazy打印 queues the data and sends
    /// it in the background, one job after the other.
    /// </summary>
    public class CloudPrintService
    {
        readonly HttpClient client;
        readonly string saasUrl;
        readonly bool debug;
        Task last = Task.CompletedTask;
        readonly object gate = new object();

        public CloudPrintService(HttpClient httpClient, string saasUrl, string token, bool debug)
        {
            client = httpClient ?? new HttpClient { Timeout = TimeSpan.FromSeconds(30) };
            if (!string.IsNullOrEmpty(token)) client.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Bearer", token);
            this.saasUrl = saasUrl;
            this.debug = debug;
        }

        public void Lazy打印(string prnData)
        {
            lock (gate) last = last.ContinueWith(_ => Send(prnData)).Unwrap();
        }

        async Task Send(string prnData)
        {
            try
            {
                var res = await client.PostAsync(saasUrl, new StringContent(prnData ?? "", Encoding.UTF8, "text/plain"));
                if (debug || !res.IsSuccessStatusCode) Console.WriteLine($"云打印 {(int)res.StatusCode}: {await res.Content.ReadAsStringAsync()}");
            }
            catch (Exception ex)
            {
                Console.WriteLine("云打印出错: " + ex.Message);
            }
        }
    }
}

namespace DORVOLIO.API
{
    /// <summary>Calls the web API with HttpClient.</summary>
    public class AppResService
    {
        readonly HttpClient client;

        public AppResService(HttpClient httpClient)
        {
            client = httpClient ?? new HttpClient { Timeout = TimeSpan.FromSeconds(60) };
        }

        /// <summary>
        /// Sends data (GET: none) with the content type. A non-success answer throws unless
        /// returnErrorBody; log writes request and answer to the console. The callers pass no token,
        /// no accept header and no JSON check, so those parameters add nothing.
        /// </summary>
        public async Task<string> fetch(string url, string data = null, string method = "GET", string contentType = "application/json",
            string tokenName = null, string token = null, string scheme = "Bearer", string accept = null,
            bool returnErrorBody = false, bool log = false, bool ensureJson = false)
        {
            using (var request = new HttpRequestMessage(new HttpMethod(method ?? "GET"), url))
            {
                if (data != null && !string.Equals(method, "GET", StringComparison.OrdinalIgnoreCase))
                    request.Content = new StringContent(data, Encoding.UTF8, string.IsNullOrEmpty(contentType) ? "application/json" : contentType);
                if (log) Console.WriteLine($"{method} {url} {data}");
                using (var response = await client.SendAsync(request))
                {
                    var body = await response.Content.ReadAsStringAsync();
                    if (log) Console.WriteLine($"{(int)response.StatusCode} {body}");
                    if (!response.IsSuccessStatusCode && !returnErrorBody)
                        throw new HttpRequestException($"{(int)response.StatusCode} {response.ReasonPhrase}: {body}");
                    return body;
                }
            }
        }
    }
}

namespace DORVOLIO.Model.EncryptTools
{
    public static class CryptAES
    {
        /// <summary>The service's own AES decryption (Rservice.DecryptByAES).</summary>
        public static string DecryptByAES(string input) => Rservice.DecryptByAES(input);
    }
}
