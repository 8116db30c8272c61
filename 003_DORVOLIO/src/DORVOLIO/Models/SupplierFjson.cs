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
    /// Only members marked JsonProperty are serialized. FreeSql does not sync a table structure for
    /// this type.
    /// </summary>
    [JsonObject(MemberSerialization.OptIn)]
    [FreeSql.DataAnnotations.Table(DisableSyncStructure = true)]
    public class SupplierFjson : DataTableBase
    {
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string sd;

        [JsonProperty]
        [DisplayName("销售利润率公式")]
        public string Sales_profit_rate
        {
            get
            {
                return sd;
            }
            set
            {
                SupplierFjson a = this;
                if (string.Equals(sd, value, System.StringComparison.Ordinal)) return;

                sd = value;
                a.OnPropertyChanged("Sales_profit_rate");
            }
        }
        
        
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string se;

        [JsonProperty]
        [DisplayName("用户名")]
        public string username
        {
            get
            {
                return se;
            }
            set
            {
                SupplierFjson a = this;
                if (string.Equals(se, value, System.StringComparison.Ordinal)) return;

                se = value;
                a.OnPropertyChanged("username");
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string sf;

        /// <summary>
        /// Stored and serialized as plain text like the other fields; ToString output includes it.
        /// </summary>
        [JsonProperty]
        [DisplayName("密码")]
        public string pw
        {
            get
            {
                return sf;
            }
            set
            {
                SupplierFjson a = this;
                if (string.Equals(sf, value, System.StringComparison.Ordinal)) return;

                sf = value;
                a.OnPropertyChanged("pw");
            }
        }

        /// <summary>
        /// New suppliers start as 启用件.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private suptype功能代码 sg = suptype功能代码.启用件;

        /// <summary>
        /// MapType int makes FreeSql store the enum as its integer value, so renaming members keeps
        /// stored data intact but renumbering them does not.
        /// </summary>
        [JsonProperty]
        [DisplayName("类型")]
        [FreeSql.DataAnnotations.Column(MapType = typeof(int))]
        public suptype功能代码 suptype
        {
            get
            {
                return sg;
            }
            set
            {
                SupplierFjson a = this;
                if (sg == value) return;

                sg = value;
                a.OnPropertyChanged("suptype");
            }
        }

        /// <summary>
        /// The nullable ints default to 0, not null; null is kept only when assigned explicitly.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? sh = 0;


        [JsonProperty]
        [DisplayName("VIP类型")]
        public int? suptypeVIP
        {
            get
            {
                return sh;
            }
            set
            {
                SupplierFjson a = this;
                if (sh == value) return;

                sh = value;
                a.OnPropertyChanged("suptypeVIP");
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? si = 0;

        [JsonProperty]
        [DisplayName("费用方式")]
        public int? supCostType
        {
            get
            {
                return si;
            }
            set
            {
                SupplierFjson a = this;
                if (si == value) return;

                si = value;
                a.OnPropertyChanged("supCostType");
            }
        }

        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int? sj = 0;

        [JsonProperty]
        [DisplayName("拣货方式")]
        public int? supPickUpType
        {
            get
            {
                return sj;
            }
            set
            {
                SupplierFjson a = this;
                if (sj == value) return;

                sj = value;
                a.OnPropertyChanged("supPickUpType");
            }
        }

        /// <summary>
        /// Defaults to 100 rather than 0, so a supplier with no setting keeps a nonzero rate.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private double? sk = 100;


        [JsonProperty]
        [DisplayName("计费比率")]
        public double? supCostRate
        {
            get
            {
                return sk;
            }
            set
            {
                SupplierFjson a = this;
                // Comparison of double? uses exact equality; null equals null, and null versus any
                // number counts as a change.
                if (sk == value) return;

                sk = value;
                a.OnPropertyChanged("supCostRate");
            }
        }



        /// <summary>
        /// Null input serializes a fresh SupplierFjson carrying these defaults.
        /// </summary>
        public static string ToString(object fJsons)
        {
            return JsonConvert.SerializeObject(fJsons ?? new SupplierFjson());
        }

    }
}
