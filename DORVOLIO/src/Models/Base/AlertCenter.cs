/*
 * Holds the text for a pending online-order alert: labels and message are Spanish when the UI
 * culture tag at construction is exactly "es-ES", and Chinese otherwise.
 */
namespace DORVOLIO.Models.Base;

public class AlertCenter
{
    private string content;

    public string ButtonReadAll { get; set; } = "全部已读";
    public string ButtonRead { get; set; } = "查看";

    // 当前语言
    private readonly string lang = System.Threading.Thread.CurrentThread.CurrentUICulture.IetfLanguageTag;
    public AlertCenter()
    {
        if (lang == "es-ES")
        {
            ButtonReadAll = "Leer todo";
            ButtonRead = "Leer";
        }
    }
    public string Count { get; set; }

    public string Content
    {
        get
        {
            // Content is built once and cached, so Count must be set before the first read;
            // assigning null to Content makes the next read rebuild it from the current Count.
            content ??= lang != "es-ES" ? "有" + Count + "个网络订单必须处理，请使用相关权限操作" : "Hay " + Count + " pedidos en línea que deben ser procesados, por favor, utilice los permisos correspondientes para operar";
            return content;
        }
        set => content = value;
    }
}
