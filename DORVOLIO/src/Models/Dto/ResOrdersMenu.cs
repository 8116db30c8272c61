/*
 * Describes one menu product offered for ordering: identity, code, names, quantity, unit price,
 * category, colour, picture, print group and remarks. Each stored property follows one setter
 * pattern: skip an equal value, otherwise store it and raise OnPropertyChanged from DataTableBase.
 * ProductID is the FreeSql identity column and is placed first. Picture is mapped with unlimited
 * length. PhotoUrl is ignored by FreeSql and always computed from UserCode, so changing UserCode
 * also announces PhotoUrl.
 */
using Newtonsoft.Json;
using System;
using System.ComponentModel;

namespace DORVOLIO.Models.Dto
{
    public class ResOrdersMenu : DataTableBase
    {
        private int productID;
        private string userCode;
        private string productName;
        private decimal? quantity;
        private decimal unitPrice;
        private string color;
        private string productName2;
        private string picture;
        private int? printGroup;
        private string categoryName;
        private string remark;
        private string pRemark;

        /// <summary>
        /// ID
        /// </summary>
        [JsonProperty]
        [FreeSql.DataAnnotations.Column(IsIdentity =true,Position =0)]
        [DisplayName("ID")]
        public int ProductID
        {
            // IsIdentity marks this as an auto-increment column in FreeSql, so the database
            // supplies the number on insert. Position = 0 places it first in the mapped columns.
            get { return productID; }
            set
            {
                if (productID == value)
                {
                    return;
                }

                productID = value;
                OnPropertyChanged("ProductID");
            }
        }

        /// <summary>
        /// 编号
        /// </summary>
        [JsonProperty]
        [FreeSql.DataAnnotations.Column(StringLength = 128)]
        [DisplayName("编号")]
        public string UserCode
        {
            get { return userCode; }
            set
            {
                // The ordinal comparison is case-sensitive and distinguishes null from "", so
                // either difference stores the value and notifies.
                if (string.Equals(userCode, value, StringComparison.Ordinal))
                {
                    return;
                }

                userCode = value;
                // PhotoUrl depends on UserCode and has no field of its own. This is its only
                // notification path when the code changes, and it is raised before UserCode's.
                OnPropertyChanged("PhotoUrl");
                OnPropertyChanged("UserCode");

            }
        }

        /// <summary>
        /// 品名
        /// </summary>
        [JsonProperty]
        [FreeSql.DataAnnotations.Column(StringLength = 128)]
        [DisplayName("菜品")]
        public string ProductName
        {
            get { return productName; }
            set
            {
                if (string.Equals(productName, value, StringComparison.Ordinal))
                {
                    return;
                }

                productName = value;
                OnPropertyChanged("ProductName");
            }
        }

        
        /// <summary>
        /// 份量
        /// </summary>
        [JsonProperty]
        [FreeSql.DataAnnotations.Column( DbType = "numeric(18,2)")]
        [DisplayName("数量")]
        public decimal? Quantity
        {
            get { return quantity; }
            set
            {
                // Nullable equality is lifted: null to null is skipped, while null to 0 or 0 to
                // null counts as a change and raises Quantity.
                if (quantity == value)
                {
                    return;
                }

                quantity = value;
                OnPropertyChanged("Quantity");
            }
        }
        /// <summary>
        /// 单价
        /// </summary>
        [JsonProperty]
        [FreeSql.DataAnnotations.Column(  DbType = "decimal(19,4)")]
        [DisplayName("单价")]
        public decimal UnitPrice
        {
            get { return unitPrice; }
            set
            {
                // Decimal equality ignores scale, so assigning 5.00 over 5 is skipped and no
                // notification is raised.
                if (unitPrice == value)
                {
                    return;
                }

                unitPrice = value;
                OnPropertyChanged("UnitPrice");
            }
        }
        /// <summary>
        /// The field starts at 0 rather than null, so a new item reports category 0 until it is
        /// set. Assigning null afterwards is a real change and raises CategoryID.
        /// </summary>
        private int? categoryID = 0;
        /// <summary>
        /// 品类ID
        /// </summary>
        [JsonProperty]
        public int? CategoryID
        {
            get { return categoryID; }
            set
            {
                if (categoryID == value)
                {
                    return;
                }

                categoryID = value;
                OnPropertyChanged("CategoryID");
            }
        }
        /// <summary>
        /// 颜色
        /// </summary>
        [JsonProperty]
        [FreeSql.DataAnnotations.Column(StringLength = 128)]
        [DisplayName("颜色")]
        public string Color
        {
            // The colour is stored as a string of up to 128 characters. No format is checked here,
            // so any text, including null, is accepted.
            get { return color; }
            set
            {
                if (string.Equals(color, value, StringComparison.Ordinal))
                {
                    return;
                }

                color = value;
                OnPropertyChanged("Color");
            }
        }


        /// <summary>
        /// 名称2
        /// </summary>
        [JsonProperty]
        [DisplayName("名称2")]
        public string ProductName2
        {
            // Has JsonProperty and a display name but no Column attribute, so no length is set for
            // it here.
            get { return productName2; }
            set
            {
                if (string.Equals(productName2, value, StringComparison.Ordinal))
                {
                    return;
                }

                productName2 = value;
                OnPropertyChanged("ProductName2");
            }
        }
        /// <summary>
        /// 图片
        /// </summary>
        [JsonProperty]
        [FreeSql.DataAnnotations.Column(StringLength = -1)]
        public string Picture
        {
            // StringLength = -1 tells FreeSql to map this as an unlimited-length text column,
            // unlike the 128-character code and name columns. A long picture string therefore
            // fits.
            get { return picture; }
            set
            {
                if (string.Equals(picture, value, StringComparison.Ordinal))
                {
                    return;
                }

                picture = value;
                OnPropertyChanged("Picture");
            }
        }
        /// <summary>
        /// 图片
        /// </summary>
        [JsonProperty]
        [FreeSql.DataAnnotations.Column(IsIgnore =true)]
        [DisplayName("图片")]
        public string PhotoUrl
        {
            // For UserCode "B7" this returns "Product/B7.jpg", and for a null UserCode it returns
            // "Product/.jpg". The stored Picture value plays no part in the result.
            get { return "Product/" + UserCode + ".jpg"; }
            set
            {
                // Nothing is stored here. A differing value only raises PhotoUrl, and the next
                // read rebuilds the path from UserCode.
                if (string.Equals(PhotoUrl, value, StringComparison.Ordinal))
                {
                    return;
                }

                OnPropertyChanged("PhotoUrl");
            }
        }

        /// <summary>
        /// 打印分组 
        /// </summary>
        [DisplayName("打印分组")]
        public int? PrintGroup
        {
            // This property has no JsonProperty or Column attribute, unlike its neighbours. Its
            // value is compared with lifted nullable equality, so null to 0 notifies.
            get { return printGroup; }
            set
            {
                if (printGroup == value)
                {
                    return;
                }

                printGroup = value;
                OnPropertyChanged("PrintGroup");
            }
        }

        /// <summary>
        /// 类别 
        /// </summary>
        [JsonProperty]
        [DisplayName("类别")]
        public string CategoryName
        {
            // The name is held in its own field. Setting CategoryID does not change it, and
            // setting it does not change CategoryID.
            get { return categoryName; }
            set
            {
                if (string.Equals(categoryName, value, StringComparison.Ordinal))
                {
                    return;
                }

                categoryName = value;
                OnPropertyChanged("CategoryName");
            }
        }

        /// <summary>
        /// 备注 
        /// </summary>
        [JsonProperty]
        [DisplayName("备注")]
        public string Remark
        {
            // Unlike the order line's Remark, no Column attribute limits the length of this one.
            get { return remark; }
            set
            {
                if (string.Equals(remark, value, StringComparison.Ordinal))
                {
                    return;
                }

                remark = value;
                OnPropertyChanged("Remark");
            }
        }

        /// <summary>
        /// 商品备注 
        /// </summary>
        [JsonProperty]
        [DisplayName("商品备注")]
        public string PRemark
        {
            // The ordinal comparison means a change in letter case alone, such as "spicy" to
            // "Spicy", still stores the value and notifies.
            get { return pRemark; }
            set
            {
                if (string.Equals(pRemark, value, StringComparison.Ordinal))
                {
                    return;
                }

                pRemark = value;
                OnPropertyChanged("PRemark");
            }
        }

    }
}
