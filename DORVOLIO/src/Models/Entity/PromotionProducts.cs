/*
 * Links a product to a promotion with a discount, a special price and a target product, mapped by
 * FreeSql and serialized opt-in. ProductID and PromotionID carry Required checks and drive the
 * ProductsNamePrices and promotion navigations. ProductName is derived from the loaded product and
 * is serialized, while the product navigation itself is not. Range and Required apply only when a
 * DataAnnotations validator runs over the object, because the setters accept any value.
 */
using System;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel;
using DORVOLIO.Models.Dto;

namespace DORVOLIO.Models.Entity
{

    [JsonObject(MemberSerialization.OptIn)]
    public class PromotionProducts : DataTableBase
    {
        int id;
        /// <summary>
        /// ID
        /// </summary>
        [JsonProperty]
        [Column(IsIdentity = true)]
        public int ID { get => id; set { if (id == value) return; id = value; OnPropertyChanged(nameof(ID)); } }
        /// <summary>
        /// Nullable so that an unset value is null, which Required reports with {0} replaced by the
        /// display name, as in 商品ID不能为空.
        /// </summary>
        int? productID;
        /// <summary>
        /// 商品
        /// </summary>
        [JsonProperty]
        [DisplayName("商品ID")]
        [Required(ErrorMessage = "{0}不能为空")]
        public int? ProductID { get => productID; set { if (productID == value) return; productID = value; OnPropertyChanged(nameof(ProductID)); } }

        /// <summary>
        /// 商品名称
        /// </summary>
        [JsonProperty]
        [Column(IsIgnore = true)]
        [DisplayName("名称")]
        public string ProductName { get => ProductsNamePrices?.ProductName ?? ""; set { if (ProductName == value) return; OnPropertyChanged(nameof(ProductName)); } }

        /// <summary>
        /// Range bounds are inclusive: 0 and 100 pass, while -1 or 101 fail validation with the
        /// given message. Assignment itself accepts any int.
        /// </summary>
        int discountEspecial;
        /// <summary>
        /// 特价折扣M
        /// </summary>
        [JsonProperty]
        [DisplayName("特别折扣M")]
        [Range(typeof(int), "0", "100", ErrorMessage = "折扣范围 (0-100).")]
        public int DiscountEspecial { get => discountEspecial; set { if (discountEspecial == value) return; discountEspecial = value; OnPropertyChanged(nameof(DiscountEspecial)); } }


        /// <summary>
        /// Nullable. The column type allows up to 15 integer digits and 4 fractional digits, for
        /// example 12345.6789.
        /// </summary>
        decimal? priceEspecial;
        /// <summary>
        /// 特价M
        /// </summary>
        [JsonProperty]
        [DisplayName("特价M")]
        [Column(DbType = "decimal(19,4)")]
        public decimal? PriceEspecial { get => priceEspecial; set { if (priceEspecial == value) return; priceEspecial = value; OnPropertyChanged(nameof(PriceEspecial)); } }

        /// <summary>
        /// Labelled as the B product's ID in a buy-X-of-A, get-Y-of-B rule. No navigation loads
        /// that product here, so only the raw ID is held.
        /// </summary>
        int? productIDTarget;
        /// <summary>
        /// 商品B
        /// </summary>
        [JsonProperty]
        [DisplayName("买商品A数量X,送商品B数量Y:条件B商品ID")]
        public int? ProductIDTarget { get => productIDTarget; set { if (productIDTarget == value) return; productIDTarget = value; OnPropertyChanged(nameof(ProductIDTarget)); } }


        /// <summary>
        /// Same Required behaviour as ProductID, and the foreign key read by the promotion
        /// navigation.
        /// </summary>
        int? promotionID;
        /// <summary>
        /// 活动ID
        /// </summary>
        [JsonProperty]
        [DisplayName("活动ID")]
        [Required(ErrorMessage = "{0}不能为空")]
        public int? PromotionID { get => promotionID; set { if (promotionID == value) return; promotionID = value; OnPropertyChanged(nameof(PromotionID)); } }

        /// <summary>
        /// Stored and serialized on its own; nothing here keeps it in step with the promotion
        /// navigation.
        /// </summary>
        string promotionName;
        /// <summary>
        /// 活动名称
        /// </summary>
        [JsonProperty]
        [DisplayName("活动名称")]
        public string PromotionName { get => promotionName; set { if (promotionName == value) return; promotionName = value; OnPropertyChanged(nameof(PromotionName)); } }

        /// <summary>
        /// Field and property differ only by the underscore. The property name is lower-case, and
        /// that also becomes its JSON key.
        /// </summary>
        Promotions _promotion;
        /// <summary>
        /// 推广活动
        /// </summary>
        [JsonProperty]
        [DisplayName("推广活动")]
        [Navigate("PromotionID")]
        public virtual Promotions promotion {
            get => _promotion;
            set {
                if (Equals(_promotion, value))
                    return;
                _promotion = value;
                OnPropertyChanged(nameof(promotion));
            }
        }

        /// <summary>
        /// 商品集合
        /// </summary>
        ProductsNamePrice productsNamePrices;
        /// <summary>
        /// Not marked JsonProperty, so only ProductName reaches JSON. Setting it raises ProductName
        /// first because that value is read from here.
        /// </summary>
        [DisplayName("商品")]
        [Navigate(nameof(ProductID))]
        public virtual ProductsNamePrice ProductsNamePrices {
            get => productsNamePrices;
            set {
                if (Equals(productsNamePrices, value))
                    return;
                productsNamePrices = value;
                OnPropertyChanged(nameof(ProductName));
                OnPropertyChanged(nameof(ProductsNamePrices));
            }
        }
    }
}
