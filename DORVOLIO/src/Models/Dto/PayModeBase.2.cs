/*
 * Holds four nullable payment amounts (cash, card, other and bank transfer) as bindable
 * properties. Each setter returns early when the value is unchanged and otherwise stores it and
 * raises OnPropertyChanged, inherited from DataTableBase.
 */
using System.ComponentModel;

namespace DORVOLIO.Models.Dto
{
    public class PayModeBase : DataTableBase
    {
        private decimal? cash;
        private decimal? visa;
        private decimal? payOthers;
        private decimal? bank;

        /// <summary>
        /// 现金
        /// </summary>
        [DisplayName("现金")]
        public decimal? Cash { get { return cash; } set { if (cash == value) return; cash = value; OnPropertyChanged("Cash"); } }
        /// <summary>
        /// 刷卡
        /// </summary>
        [DisplayName("刷卡")]
        public decimal? VISA { get { return visa; } set { if (visa == value) return; visa = value; OnPropertyChanged("VISA"); } }
        /// <summary>
        /// 其他
        /// </summary>
        [DisplayName("其他")]
        public decimal? PayOthers { get { return payOthers; } set { if (payOthers == value) return; payOthers = value; OnPropertyChanged("PayOthers"); } }
        /// <summary>
        /// 银行
        /// </summary>
        [DisplayName("银行转账")]
        public decimal? Bank { get { return bank; } set { if (bank == value) return; bank = value; OnPropertyChanged("Bank"); } }



        /// <summary>
        /// The constructor assigns through the setters, not the fields, and each field starts as
        /// null. Because null == 0m is false, all four setters store zero and raise a change
        /// notification during construction. Afterwards every amount reads 0 rather than null.
        /// </summary>
        public PayModeBase()
        {
            Cash=default(decimal);
            VISA=default(decimal);
            PayOthers = default(decimal);
            Bank = default(decimal);
        }
    }
}
