/*
 * Two payment view models whose setters store a new value and call the base OnPropertyChanged only
 * when it differs from the current one, so assigning the same value again raises nothing.
 * CustomerPayJson holds one payment line (order id, pay mode text, amount, date) and can be turned
 * into JSON. CustomerPayChange holds how a settlement splits across cash, card, other and voucher
 * amounts, plus the amount due and the change. Each notification passes the property name as a
 * literal string, so renaming a property means editing that string too.
 */
using System.ComponentModel;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using DORVOLIO.Models.Dto;
using Newtonsoft.Json;

namespace DORVOLIO.Models
{
    public class CustomerPayJson : PayModeBase
    {
        /// <summary>
        /// Serializes whatever object is passed, using default Newtonsoft settings; null yields a
        /// new empty CustomerPayJson instead of the text null.
        /// </summary>
        public static string ToString(object fJsons)
        {
            return JsonConvert.SerializeObject(fJsons ?? new CustomerPayJson());
        }


        /// <summary>
        /// Backing fields are hidden from the debugger so the watch window shows only the
        /// properties.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int oid;

        public int OID
        {
            get => oid;
            set
            {
                if (oid == value) return;

                oid = value;
                OnPropertyChanged("OID");
            }
        }


        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string payMode;

        public string PayMode
        {
            get => payMode;
            set
            {
                // Ordinal comparison is case-sensitive: changing "cash" to "Cash" notifies, while
                // null to null does not.
                if (string.Equals(payMode, value, System.StringComparison.Ordinal)) return;

                payMode = value;
                OnPropertyChanged("PayMode");
            }
        }


        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal amount;

        [DisplayName("总计")]
        public decimal Amount
        {
            get => amount;
            set
            {
                // decimal.Equals compares numeric value, so going from 5.0m to 5.00m counts as
                // unchanged and raises no notification, and the stored scale stays 5.0m.
                if (decimal.Equals(amount, value)) return;

                amount = value;
                OnPropertyChanged("Amount");
            }
        }


        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private System.DateTime orderDate;

        public System.DateTime OrderDate
        {
            get => orderDate;
            set
            {
                // DateTime.Equals compares ticks only, so a value that differs just in Kind (local
                // versus UTC, same ticks) is treated as unchanged.
                if (System.DateTime.Equals(orderDate, value)) return;

                orderDate = value;
                OnPropertyChanged("OrderDate");
            }
        }
    }


    /// <summary>
    /// Settlement state for one order; every amount starts at 0 and the pay mode at 现金.
    /// </summary>
    public class CustomerPayChange : DataTableBase
    {
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int orderID;

        public int OrderID
        {
            get => orderID;
            set
            {
                if (orderID == value) return;

                orderID = value;
                OnPropertyChanged("OrderID");
            }
        }


        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private EnumsRes.PayMode payMode = EnumsRes.PayMode.现金;

        [DisplayName("付款方式")]
        public EnumsRes.PayMode PayMode
        {
            get => payMode;
            set
            {
                // Plain enum equality; a number cast to EnumsRes.PayMode that matches no member is
                // accepted and stored like any other value.
                if (payMode == value) return;

                payMode = value;
                OnPropertyChanged("PayMode");
            }
        }


        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal subTotal;

        [DisplayName("总计")]
        public decimal SubTotal
        {
            get => subTotal;
            set
            {
                if (decimal.Equals(subTotal, value)) return;

                subTotal = value;
                OnPropertyChanged("SubTotal");
            }
        }


        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal cash = 0;

        [DisplayName("现金")]
        public decimal Cash
        {
            get => cash;
            set
            {
                if (decimal.Equals(cash, value)) return;

                cash = value;
                OnPropertyChanged("Cash");
            }
        }


        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal visa = 0;

        [DisplayName("刷卡")]
        public decimal VISA
        {
            get => visa;
            set
            {
                if (decimal.Equals(visa, value)) return;

                visa = value;
                OnPropertyChanged("VISA");
            }
        }


        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal payOthers = 0;

        [DisplayName("其他")]
        public decimal PayOthers
        {
            get => payOthers;
            set
            {
                if (decimal.Equals(payOthers, value)) return;

                payOthers = value;
                OnPropertyChanged("PayOthers");
            }
        }


        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal vouchers = 0;

        [DisplayName("饭票")]
        public decimal Vouchers
        {
            get => vouchers;
            set
            {
                if (decimal.Equals(vouchers, value)) return;

                vouchers = value;
                OnPropertyChanged("Vouchers");
            }
        }

        /// <summary>
        /// NeedPay and Change are plain stored values: setting Cash or VISA does not recompute
        /// them, so whoever fills this object must keep them consistent with the payment amounts.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal needPay = 0;

        [DisplayName("应收")]
        public decimal NeedPay
        {
            get => needPay;
            set
            {
                if (decimal.Equals(needPay, value)) return;

                needPay = value;
                OnPropertyChanged("NeedPay");
            }
        }


        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal change = 0;

        [DisplayName("找零")]
        public decimal Change
        {
            get => change;
            set
            {
                if (decimal.Equals(change, value)) return;

                change = value;
                OnPropertyChanged("Change");
            }
        }


        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool prnTicket;

        /// <summary>
        /// Only a flag; nothing in this class prints.
        /// </summary>
        [DisplayName("打印")]
        public bool PrnTicket
        {
            get => prnTicket;
            set
            {
                if (prnTicket == value) return;

                prnTicket = value;
                OnPropertyChanged("PrnTicket");
            }
        }
    }
}
