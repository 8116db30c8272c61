/*
 * A supplier settings object whose eight marked properties the static ToString writes to JSON.
 * Every setter stores a changed value and then calls the base OnPropertyChanged under the
 * property's literal name. Nullable numeric settings start at 0, except supCostRate, which starts
 * at 100, and the type enum starts at 启用件, so a new instance serializes these values rather than
 * null. DisableSyncStructure stops FreeSql from building a table for this type.
 */
using DORVOLIO.Enums;
using Newtonsoft.Json;
using System.ComponentModel;
using System.Diagnostics;
using System.Net.NetworkInformation;
using System.Runtime.CompilerServices;
using DORVOLIO.Models.Dto;

namespace DORVOLIO.Models
{
    /// <summary>
    /// Under OptIn only members with JsonProperty are serialized, so a new property added without
    /// that attribute is silently left out of the JSON.
    /// </summary>
    [JsonObject(MemberSerialization.OptIn)]
    [FreeSql.DataAnnotations.Table(DisableSyncStructure = true)]
    public class SupplierFjson : DataTableBase
    {
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string sales_profit_rate;

        /// <summary>
        /// The text is stored as given; nothing in this class parses or checks it.
        /// </summary>
        [JsonProperty]
        [DisplayName("销售利润率公式")]
        public string Sales_profit_rate
        {
            get
            {
                return sales_profit_rate;
            }
            set
            {
                if (string.Equals(sales_profit_rate, value, System.StringComparison.Ordinal)) return;

                sales_profit_rate = value;
                OnPropertyChanged("Sales_profit_rate");
            }
        }
        
        
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _username;

        [JsonProperty]
        [DisplayName("用户名")]
        public string username
        {
            get
            {
                return _username;
            }
            set
            {
                if (string.Equals(_username, value, System.StringComparison.Ordinal)) return;

                _username = value;
                OnPropertyChanged("username");
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string _pw;

        [JsonProperty]
        [DisplayName("密码")]
        public string pw
        {
            get
            {
                return _pw;
            }
            set
            {
                if (string.Equals(_pw, value, System.StringComparison.Ordinal)) return;

                _pw = value;
                OnPropertyChanged("pw");
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private suptype功能代码 _suptype = suptype功能代码.启用件;

        /// <summary>
        /// MapType int makes FreeSql store the enum by its numeric value, so renumbering or
        /// reordering suptype功能代码 members changes what stored rows mean.
        /// </summary>
        [JsonProperty]
        [DisplayName("类型")]
        [FreeSql.DataAnnotations.Column(MapType = typeof(int))]
        public suptype功能代码 suptype
        {
            get
            {
                return _suptype;
            }
            set
            {
                if (_suptype == value) return;

                _suptype = value;
                OnPropertyChanged("suptype");
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? _suptypeVIP = 0;


        [JsonProperty]
        [DisplayName("VIP类型")]
        public int? suptypeVIP
        {
            get
            {
                return _suptypeVIP;
            }
            set
            {
                // Lifted nullable equality: null to null is unchanged, but 0 to null, or back,
                // counts as a change and notifies.
                if (_suptypeVIP == value) return;

                _suptypeVIP = value;
                OnPropertyChanged("suptypeVIP");
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? _supCostType = 0;

        [JsonProperty]
        [DisplayName("费用方式")]
        public int? supCostType
        {
            get
            {
                return _supCostType;
            }
            set
            {
                if (_supCostType == value) return;

                _supCostType = value;
                OnPropertyChanged("supCostType");
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? _supPickUpType = 0;

        [JsonProperty]
        [DisplayName("拣货方式")]
        public int? supPickUpType
        {
            get
            {
                return _supPickUpType;
            }
            set
            {
                if (_supPickUpType == value) return;

                _supPickUpType = value;
                OnPropertyChanged("supPickUpType");
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private double? _supCostRate = 100;


        [JsonProperty]
        [DisplayName("计费比率")]
        public double? supCostRate
        {
            get
            {
                return _supCostRate;
            }
            set
            {
                // Exact double comparison: 100 to 100.0 is unchanged, but NaN never equals itself,
                // so assigning NaN notifies every time.
                if (_supCostRate == value) return;

                _supCostRate = value;
                OnPropertyChanged("supCostRate");
            }
        }



        /// <summary>
        /// Serializes any passed object; null becomes a fresh instance, so the output shows the
        /// defaults, for example supCostRate 100 and suptypeVIP 0.
        /// </summary>
        public static string ToString(object fJsons)
        {
            return JsonConvert.SerializeObject(fJsons ?? new SupplierFjson());
        }

    }
}
