/*
 * Holds one line of a past order: product code and name, quantity, percentage discount, unit price
 * and tax rate. The tax share, pre-tax amount and line total are recomputed from these inputs on
 * every read rather than stored. Setters of the inputs also announce the derived properties that
 * depend on them, so bound views refresh the totals. Derived values and PhotoUrl are marked
 * IsIgnore, so they are kept out of the table but still written to JSON.
 */
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using DORVOLIO.Models.Dto;
using DORVOLIO.Models.Entity;
using System;
using System.ComponentModel;

namespace DORVOLIO.Models.Restaurant
{
    [JsonObject(MemberSerialization.OptIn)]
    public class Orders_hitory_Details : DataTableBase
    {
        private int? _OrderID;
        private string _UserCode;
        private string _ProductName;
        private int _Quantity;
        /// <summary>
        /// Discount is a percentage taken off the line: 20 means the amount is multiplied by (100 -
        /// 20) / 100.
        /// </summary>
        private float _Discount;
        private decimal _UnitPrice;
        private decimal _TaxTotal;
        private decimal _BaseTotal;
        private decimal _Total;
        /// <summary>
        /// A tax rate given as a fraction; the default 0.1f means 10% and is treated as already
        /// included in UnitPrice.
        /// </summary>
        private float? _Tax = 0.1f;

        [JsonProperty]
        public int? OrderID
        {
            get => _OrderID;
            set
            {
                if (OrderID == value)
                    return;
                _OrderID = value;

                OnPropertyChanged(nameof(OrderID));
            }
        }

        [Column(StringLength = 128)]
        [JsonProperty]
        [DisplayName("编号")]
        public string UserCode
        {
            get => _UserCode;
            set
            {
                if (_UserCode == value)
                    return;
                _UserCode = value;
                // PhotoUrl is built from UserCode, so a new code must also refresh the picture
                // path.
                OnPropertyChanged(nameof(PhotoUrl));

                OnPropertyChanged(nameof(UserCode));
            }
        }
        [Column(StringLength = 128)]
        [JsonProperty]
        [DisplayName("菜品")]
        public string ProductName
        {
            get => _ProductName;
            set
            {
                if (_ProductName == value)
                    return;
                _ProductName = value;

                OnPropertyChanged(nameof(ProductName));
            }
        }

        [DisplayName("数量")]
        [JsonProperty]
        public int Quantity
        {
            get => _Quantity;
            set
            {
                if (_Quantity == value)
                    return;
                _Quantity = value;

                // TaxTotal, BaseTotal and Total all multiply by Quantity, so each must be
                // announced as changed.
                OnPropertyChanged(nameof(TaxTotal));
                OnPropertyChanged(nameof(BaseTotal));
                OnPropertyChanged(nameof(Total));

                OnPropertyChanged(nameof(Quantity));
            }
        }
        [DisplayName("折扣")]
        [JsonProperty]
        public float Discount
        {
            get => _Discount;
            set
            {
                if (_Discount == value)
                    return;
                _Discount = value;
                OnPropertyChanged(nameof(TaxTotal));
                OnPropertyChanged(nameof(BaseTotal));
                OnPropertyChanged(nameof(Total));

                OnPropertyChanged(nameof(Discount));
            }
        }
        [Column(DbType = "decimal(19,4)")]
        [JsonProperty]
        [DisplayName("单价")]
        public decimal UnitPrice
        {
            get => _UnitPrice;
            set
            {
                // decimal.Equals compares values, so 1.0m and 1.00m count as equal and no
                // notification is raised.
                if (decimal.Equals(_UnitPrice, value))
                    return;

                _UnitPrice = value;
                OnPropertyChanged(nameof(TaxTotal));
                OnPropertyChanged(nameof(BaseTotal));
                OnPropertyChanged(nameof(Total));

                OnPropertyChanged(nameof(UnitPrice));
            }
        }
        [JsonProperty]
        [DisplayName("税%")]
        public float? Tax
        {
            get => _Tax;
            set
            {
                if (_Tax == value)
                    return;

                _Tax = value;

                // Total does not use Tax, so only the two tax-based amounts are announced.
                OnPropertyChanged(nameof(TaxTotal));
                OnPropertyChanged(nameof(BaseTotal));

                OnPropertyChanged(nameof(Tax));
            }
        }
        [Column(IsIgnore = true)]
        [DisplayName("税额")]
        [JsonProperty]
        public decimal TaxTotal
        {
            get
            {
                // A null Tax falls back to 10%. The math runs in double, so a float rate such as
                // 0.1f becomes a value very slightly off 0.1.
                double _tax = Tax ?? 0.1;
                // The price includes tax, so the tax part of a gross amount is rate / (1 + rate).
                // Example: Tax 0.1, UnitPrice 11, Quantity 2, Discount 0 gives 0.1 / 1.1 ≈ 0.0909
                // and TaxTotal ≈ 2.
                decimal taxShare = Convert.ToDecimal(_tax / (1 + _tax));
                return (decimal)Quantity * (UnitPrice * taxShare) * (100 - Convert.ToDecimal(Discount)) / 100;
            }
            set
            {
                if (decimal.Equals(_TaxTotal, value))
                    return;
                // Only the backing field changes here. The getter ignores _TaxTotal, so a value
                // assigned, for example from JSON, never replaces the computed amount.
                SetProperty(ref _TaxTotal, value);
            }
        }

        [Column(IsIgnore = true)]
        [DisplayName("不含税")]
        [JsonProperty]
        public decimal BaseTotal
        {
            get
            {
                double _tax = Tax ?? 0.1;
                // Pre-tax share is 1 / (1 + rate). With the same example, 2 × 11 / 1.1 = 20, and
                // 20 plus the tax part of 2 gives the Total of 22.
                decimal baseShare = Convert.ToDecimal(1.0 / (1 + _tax));

                return (decimal)Quantity * (UnitPrice * baseShare) * (100 - Convert.ToDecimal(Discount)) / 100;
            }
            set
            {
                if (decimal.Equals(_BaseTotal, value))
                    return;
                SetProperty(ref _BaseTotal, value);
            }
        }

        [Column(IsIgnore = true)]
        [DisplayName("合计")]
        [JsonProperty]
        public decimal Total
        {
            // Gross line amount, with no tax applied. Example: Quantity 3, UnitPrice 5, Discount
            // 20 gives 3 × 5 × 80 / 100 = 12.
            get => Quantity * UnitPrice * (100 - Convert.ToDecimal(Discount)) / 100;
            set
            {
                if (decimal.Equals(_Total, value))
                    return;
                SetProperty(ref _Total, value);

            }
        }

        [Column(IsIgnore = true)]
        [DisplayName("图片")]
        [JsonProperty]
        public string PhotoUrl
        {
            // A null UserCode gives "Product/.jpg", because string concatenation treats null as
            // empty.
            get => "Product/" + UserCode + ".jpg";
            set
            {
                if (PhotoUrl == value)
                    return;
                // The assigned value is never stored; a differing value only triggers a
                // notification, and the getter keeps returning the path built from UserCode.
                OnPropertyChanged(nameof(PhotoUrl));
            }
        }
    }


}
