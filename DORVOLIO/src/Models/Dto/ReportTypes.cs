/*
 * Three report kinds, numbered 0, 1 and 2 in declared order.
 */
namespace DORVOLIO.Models.Dto
{
    /// <summary>
    /// 报表类型
    /// </summary>
    public enum 报表类型
    {
        日报表 = 0,
        历史报表,
        历史报表_按日期分开,
    }


}
