/*
 * Holds one promotion record that FreeSql maps to a table and Newtonsoft.Json serializes. Every
 * public property is opted in to JSON. Each setter compares the new value with its backing field
 * and returns early when they are equal. Otherwise it stores the value and raises a change
 * notification through the base class, so bindings only see real changes. Four bool flags are
 * labelled as promotion kinds, and the decimal and double pairs are labelled as their thresholds.
 * promotionProducts carries the related product rows.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;

using FreeSql.DataAnnotations;

using Newtonsoft.Json;

namespace DORVOLIO.Models.Entity
{
    /// <summary>
    /// With opt-in serialization, only members marked JsonProperty reach JSON, so the private
    /// backing fields stay out and any new property needs the attribute to be sent.
    /// </summary>
    [JsonObject(MemberSerialization.OptIn)]
    public class Promotions : Dto.DataTableBase
    {
        /// <summary>
        ///  PromotionID
        /// </summary>		
        private int _PromotionID;
        private string _ibnumber;
        private string _name;
        private string _description;
        private int? _minPrice;
        private int? _sellCount;
        private DateTime? _StartDate;
        private DateTime? _ExipDate;
        private bool _BuyFiveGetDiscount;
        private bool _BuyFiveGetPriceEspecial;
        private bool _AmountMReducesN;
        private bool _BuyFiveGetOneFree;
        /// <summary>
        /// A null threshold means unset and is distinct from 0; both decimals share this nullable
        /// shape.
        /// </summary>
        private decimal? _ReducesSource;
        private decimal? _ReducesTarget;
        /// <summary>
        /// These doubles are not nullable, so an unset quantity reads as 0 and cannot be told apart
        /// from an explicit zero.
        /// </summary>
        private double _QuantitySource;
        private double _QuantityTarget;
        /// <summary>
        /// The setter stores the list reference it is given, so the caller and this object share
        /// one list instance.
        /// </summary>
        private List<PromotionProducts> _promotionProducts;
        private string _PIC;
        private bool _Synced;
        private string _timestamp;
        /// <summary>
        ///  PromotionID
        /// </summary>
        [JsonPropertyAttribute()]
        [Column(IsIdentity = true)]
        public int PromotionID
        {
            // The column is an identity, so the database generates the value on insert; an object
            // not yet saved holds the int default of 0.
            get => _PromotionID;
            set
            {
                // Returning early on an equal value keeps OnPropertyChanged from firing for no-op
                // assignments. Every setter stores before it notifies, so listeners that read the
                // property in their handler see the new value.
                if (_PromotionID == value) return;
                _PromotionID = value;
                OnPropertyChanged(nameof(PromotionID));
            }
        }

        /// <summary>
        /// IsIgnore keeps this out of the FreeSql table, but JsonProperty still serializes it, so
        /// it travels in JSON without being persisted.
        /// </summary>
        [JsonPropertyAttribute()]
        [Column(IsIgnore = true)]
        public string ibnumber
        {
            get => _ibnumber;
            set
            {
                // Ordinal comparison is case-sensitive and culture-free, so changing "abc" to
                // "ABC" counts as a change and notifies.
                if (string.Equals(_ibnumber, value, StringComparison.Ordinal)) return;
                _ibnumber = value;
                OnPropertyChanged(nameof(ibnumber));
            }
        }

        /// <summary>
        /// DataAnnotations validation fails for a null, empty or whitespace-only name, and the
        /// error message's {0} is filled from the DisplayName.
        /// </summary>
        [JsonPropertyAttribute()]
        [Required(ErrorMessage = "{0}不能为空")]
        [DisplayName("活动名称")]
        public string name
        {
            get => _name;
            set
            {
                if (string.Equals(_name, value, StringComparison.Ordinal)) return;
                _name = value;
                OnPropertyChanged(nameof(name));
            }
        }

        [JsonPropertyAttribute()]
        [DisplayName("简介")]
        public string description
        {
            get => _description;
            set
            {
                if (string.Equals(_description, value, StringComparison.Ordinal)) return;
                _description = value;
                OnPropertyChanged(nameof(description));
            }
        }

        [JsonPropertyAttribute()]
        [DisplayName("最低消费")]
        public int? minPrice
        {
            get => _minPrice;
            set
            {
                // Nullable.Equals treats two nulls as equal but null and 0 as different, so moving
                // minPrice from null to 0 raises a notification.
                if (Nullable.Equals(_minPrice, value)) return;
                _minPrice = value;
                OnPropertyChanged(nameof(minPrice));
            }
        }

        [JsonPropertyAttribute()]
        [DisplayName("月售")]
        public int? sellCount
        {
            get => _sellCount;
            set
            {
                if (Nullable.Equals(_sellCount, value)) return;
                _sellCount = value;
                OnPropertyChanged(nameof(sellCount));
            }
        }
        [JsonPropertyAttribute()]
        [DisplayName("开始日期")]
        public DateTime? StartDate
        {
            get => _StartDate;
            set
            {
                if (Nullable.Equals(_StartDate, value)) return;
                _StartDate = value;
                OnPropertyChanged(nameof(StartDate));
            }
        }

        [JsonPropertyAttribute()]
        [DisplayName("结束日期")]
        public DateTime? ExipDate
        {
            get => _ExipDate;
            set
            {
                if (Nullable.Equals(_ExipDate, value)) return;
                _ExipDate = value;
                OnPropertyChanged(nameof(ExipDate));
            }
        }

        /// <summary>
        /// The four flags are independent properties, and this class does not prevent more than one
        /// of them being true at once.
        /// </summary>
        [JsonPropertyAttribute()]
        [DisplayName("1.买商品A数量X,直接折扣M.")]
        public bool BuyFiveGetDiscount
        {
            get => _BuyFiveGetDiscount;
            set
            {
                if (_BuyFiveGetDiscount == value) return;
                _BuyFiveGetDiscount = value;
                OnPropertyChanged(nameof(BuyFiveGetDiscount));
            }
        }

        [JsonPropertyAttribute()]
        [DisplayName("2.买商品A数量X,直接特价M.")]
        public bool BuyFiveGetPriceEspecial
        {
            get => _BuyFiveGetPriceEspecial;
            set
            {
                if (_BuyFiveGetPriceEspecial == value) return;
                _BuyFiveGetPriceEspecial = value;
                OnPropertyChanged(nameof(BuyFiveGetPriceEspecial));
            }
        }

        [JsonPropertyAttribute()]
        [DisplayName(" 3.买商品A数量X,满M元减少N元.")]
        public bool AmountMReducesN
        {
            get => _AmountMReducesN;
            set
            {
                if (_AmountMReducesN == value) return;
                _AmountMReducesN = value;
                OnPropertyChanged(nameof(AmountMReducesN));
            }
        }

        [JsonPropertyAttribute()]
        [DisplayName("4.买商品A数量X,送商品B数量Y")]
        public bool BuyFiveGetOneFree
        {
            get => _BuyFiveGetOneFree;
            set
            {
                if (_BuyFiveGetOneFree == value) return;
                _BuyFiveGetOneFree = value;
                OnPropertyChanged(nameof(BuyFiveGetOneFree));
            }
        }

        /// <summary>
        /// decimal(19,4) keeps four fractional digits and up to fifteen integer digits, so a value
        /// such as 12.34567 cannot keep its last digit in the column.
        /// </summary>
        [JsonPropertyAttribute()]
        [Column(DbType = "decimal(19,4)")]
        [DisplayName("满M元减少N元:条件M")]
        public decimal? ReducesSource
        {
            get => _ReducesSource;
            set
            {
                if (Nullable.Equals(_ReducesSource, value)) return;
                _ReducesSource = value;
                OnPropertyChanged(nameof(ReducesSource));
            }
        }
        [JsonPropertyAttribute()]
        [Column(DbType = "decimal(19,4)")]
        [DisplayName("满M元减少N元:条件N")]
        public decimal? ReducesTarget
        {
            get => _ReducesTarget;
            set
            {
                if (Nullable.Equals(_ReducesTarget, value)) return;
                _ReducesTarget = value;
                OnPropertyChanged(nameof(ReducesTarget));
            }
        }

        [JsonPropertyAttribute()]
        [DisplayName("买X送Y:条件X")]
        public double QuantitySource
        {
            get => _QuantitySource;
            set
            {
                // The == comparison on doubles is exact, so 0.1 + 0.2 and 0.3 differ. NaN never
                // equals itself, so assigning NaN notifies every time.
                if (_QuantitySource == value) return;
                _QuantitySource = value;
                OnPropertyChanged(nameof(QuantitySource));
            }
        }

        [JsonPropertyAttribute()]
        [DisplayName("条件Y")]
        public double QuantityTarget
        {
            get => _QuantityTarget;
            set
            {
                if (_QuantityTarget == value) return;
                _QuantityTarget = value;
                OnPropertyChanged(nameof(QuantityTarget));
            }
        }
        /// <summary>
        /// FreeSql treats this as one-to-many: it loads the PromotionProducts rows whose
        /// PromotionID matches this promotion's PromotionID.
        /// </summary>
        [JsonPropertyAttribute()]
        [Navigate(nameof(PromotionID))]
        public virtual List<PromotionProducts> promotionProducts
        {
            get => _promotionProducts;
            set
            {
                // List does not override Equals, so this is reference equality. A new list with
                // the same items notifies, while Add or Remove on the current list raises nothing
                // here.
                if (Equals(_promotionProducts, value)) return;
                _promotionProducts = value;
                OnPropertyChanged(nameof(promotionProducts));
            }
        }

        [JsonPropertyAttribute()]
        public string PIC
        {
            get => _PIC;
            set
            {
                // The early return skips calling the base class's SetProperty for an equal value;
                // otherwise SetProperty handles both the store and the notification.
                if (string.Equals(_PIC, value, StringComparison.Ordinal)) return;
                SetProperty(ref _PIC, value, nameof(PIC));
            }
        }

        /// <summary>
        /// Synced is not stored in the table because of IsIgnore, yet it is still serialized to
        /// JSON.
        /// </summary>
        [JsonPropertyAttribute]
        [Column(IsIgnore = true)]
        public bool Synced
        {
            get => _Synced;
            set
            {
                if (_Synced == value) return;
                _Synced = value;
                OnPropertyChanged(nameof(Synced));
            }
        }

        /// <summary>
        /// FreeSql ignores this column, so the value exists only in memory and in JSON.
        /// </summary>
        [JsonPropertyAttribute]
        [Column(StringLength = 128, IsIgnore = true)]
        public string timestamp
        {
            get => _timestamp;
            set
            {
                if (string.Equals(_timestamp, value, StringComparison.Ordinal)) return;
                _timestamp = value;
                OnPropertyChanged(nameof(timestamp));
            }
        }
    }
}
