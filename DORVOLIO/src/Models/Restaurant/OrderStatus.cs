namespace DORVOLIO.Models.Restaurant;

/// <summary>
/// State of an order. Orders.Status holds the member's name as text (the VB screens write '服务中' for an
/// open table and '已结账' once paid), so a member must not be renamed.
/// </summary>
public enum OrderStatus
{
    服务中,
    已结账,
    未开单,
    已完成,
    已取消,
    _未结账_,
    _修改中_,
    _已结帐_,
    打印出单,
    厨房已做,
    Pending,
    Processing,
    Paying,
    Paid,
    PaymentCompleted,
    Done,
    Service,
    Erased,
    Deleted,
    Close,
    Closed,
}
