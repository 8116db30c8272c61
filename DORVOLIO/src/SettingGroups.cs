/*
 * Declares the 设置分组 enum of seventeen members, valued 0 through 16 in declaration order, so
 * reordering or inserting members shifts those values.
 */
namespace DORVOLIO.Enums
{
    public enum 设置分组
    {
        销售,
        商品,
        数据,
        功能,
        进货,
        客户,
        供应商,
        报表,
        打印,
        系统,
        用户,
        外设,
        APP,
        API,
        通用,
        隐藏,
        电子发票,
    }
}
