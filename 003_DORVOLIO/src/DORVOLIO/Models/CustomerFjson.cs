using System.ComponentModel;
using System.Diagnostics;
using System.Runtime.CompilerServices;
using DORVOLIO.Models.Dto;
using Newtonsoft.Json;

namespace DORVOLIO.Models
{
    /// <summary>
    /// Payment record carried as JSON. Each setter returns early when the value is unchanged, so
    /// PropertyChanged fires only on a real change.
    /// </summary>
    public class CustomerPayJson : PayModeBase
    {
        /// <summary>
        /// Null input serializes a new CustomerPayJson with default fields instead of producing the
        /// text null.
        /// </summary>
        public static string ToString(object fJsons)
        {
            return JsonConvert.SerializeObject(fJsons ?? new CustomerPayJson());
        }


        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int rp;

        public int OID
        {
            get => rp;
            set
            {
                CustomerPayJson a = this;
                if (rp == value) return;

                rp = value;
                a.OnPropertyChanged("OID");
            }
        }


        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string rq;

        public string PayMode
        {
            get => rq;
            set
            {
                CustomerPayJson a = this;
                // Ordinal comparison means a change in letter case counts as a change and raises
                // the event.
                if (string.Equals(rq, value, System.StringComparison.Ordinal)) return;

                rq = value;
                a.OnPropertyChanged("PayMode");
            }
        }


        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal rr;

        [DisplayName("总计")]
        public decimal Amount
        {
            get => rr;
            set
            {
                CustomerPayJson a = this;
                // decimal.Equals compares by value, so 1.0 and 1.00 count as equal and raise no
                // event.
                if (decimal.Equals(rr, value)) return;

                rr = value;
                a.OnPropertyChanged("Amount");
            }
        }


        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private System.DateTime rs;

        public System.DateTime OrderDate
        {
            get => rs;
            set
            {
                CustomerPayJson a = this;
                // DateTime.Equals compares ticks only; a value differing just in Kind is treated
                // as unchanged and is not stored.
                if (System.DateTime.Equals(rs, value)) return;

                rs = value;
                a.OnPropertyChanged("OrderDate");
            }
        }
    }


    /// <summary>
    /// Payment and change entry for one order. DisplayName labels supply the column captions; every
    /// setter raises PropertyChanged only when the value differs.
    /// </summary>
    public class CustomerPayChange : DataTableBase
    {
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int rt;

        public int OrderID
        {
            get => rt;
            set
            {
                CustomerPayChange a = this;
                if (rt == value) return;

                rt = value;
                a.OnPropertyChanged("OrderID");
            }
        }


        /// <summary>
        /// New entries start with the 现金 pay mode.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private EnumsRes.PayMode ru = EnumsRes.PayMode.现金;

        [DisplayName("付款方式")]
        public EnumsRes.PayMode PayMode
        {
            get => ru;
            set
            {
                CustomerPayChange a = this;
                if (ru == value) return;

                ru = value;
                a.OnPropertyChanged("PayMode");
            }
        }


        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal rv;

        [DisplayName("总计")]
        public decimal SubTotal
        {
            get => rv;
            set
            {
                CustomerPayChange a = this;
                if (decimal.Equals(rv, value)) return;

                rv = value;
                a.OnPropertyChanged("SubTotal");
            }
        }


        /// <summary>
        /// Cash, VISA, PayOthers and Vouchers all start at 0, so an unused tender adds nothing when
        /// the amounts are summed.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal rw = 0;

        [DisplayName("现金")]
        public decimal Cash
        {
            get => rw;
            set
            {
                CustomerPayChange a = this;
                if (decimal.Equals(rw, value)) return;

                rw = value;
                a.OnPropertyChanged("Cash");
            }
        }


        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal rx = 0;

        [DisplayName("刷卡")]
        public decimal VISA
        {
            get => rx;
            set
            {
                CustomerPayChange a = this;
                if (decimal.Equals(rx, value)) return;

                rx = value;
                a.OnPropertyChanged("VISA");
            }
        }


        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal ry = 0;

        [DisplayName("其他")]
        public decimal PayOthers
        {
            get => ry;
            set
            {
                CustomerPayChange a = this;
                if (decimal.Equals(ry, value)) return;

                ry = value;
                a.OnPropertyChanged("PayOthers");
            }
        }


        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal rz = 0;

        [DisplayName("饭票")]
        public decimal Vouchers
        {
            get => rz;
            set
            {
                CustomerPayChange a = this;
                if (decimal.Equals(rz, value)) return;

                rz = value;
                a.OnPropertyChanged("Vouchers");
            }
        }

        /// <summary>
        /// NeedPay and Change are plain stored values; this class does not compute them from
        /// SubTotal or the tenders.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal sa = 0;

        [DisplayName("应收")]
        public decimal NeedPay
        {
            get => sa;
            set
            {
                CustomerPayChange a = this;
                if (decimal.Equals(sa, value)) return;

                sa = value;
                a.OnPropertyChanged("NeedPay");
            }
        }


        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private decimal sb = 0;

        [DisplayName("找零")]
        public decimal Change
        {
            get => sb;
            set
            {
                CustomerPayChange a = this;
                if (decimal.Equals(sb, value)) return;

                sb = value;
                a.OnPropertyChanged("Change");
            }
        }


        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool sc;

        [DisplayName("打印")]
        public bool PrnTicket
        {
            get => sc;
            set
            {
                CustomerPayChange a = this;
                if (sc == value) return;

                sc = value;
                a.OnPropertyChanged("PrnTicket");
            }
        }
    }
}
