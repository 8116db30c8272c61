/*
 * Describes one ordered dish line: code, name, quantity, unit price, kitchen-ticket quantity,
 * remarks, action, print group and pictures. Every stored property uses the same setter: return
 * when the new value equals the old one, otherwise store it and raise OnPropertyChanged from
 * DataTableBase with the property name. FreeSql Column attributes fix string lengths and numeric
 * precision. IsIgnore keeps RemarkCache, PhotoUrl and Picture out of the mapped columns. PhotoUrl
 * stores nothing and is rebuilt from UserCode, so the UserCode setter announces both properties.
 */
using Newtonsoft.Json;
using System;
using System.ComponentModel;

namespace DORVOLIO.Models.Dto
{
    public  class ResOrdersDto : DataTableBase
    {
        private string userCode;
        private string productName;
        private decimal? quantity;
        /// <summary>
        /// Unlike Quantity and PrnQty, the unit price is non-nullable, so a new line starts at 0
        /// rather than null.
        /// </summary>
        private decimal unitPrice;
        private decimal? prnQty;
        private string remark;
        private string remarkCache;
        private string pRemark;
        private string action;
        private int? printGroup;
        private string picture;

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
                // Ordinal comparison is case-sensitive and treats null and the empty string as
                // different. Changing "a1" to "A1", or null to "", counts as a change and
                // notifies.
                if (string.Equals(userCode, value, StringComparison.Ordinal))
                {
                    return;
                }

                userCode = value;
                // PhotoUrl is computed from UserCode, so anything bound to it must be told to
                // refresh when the code changes. This is raised before the UserCode notification
                // itself.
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
        [FreeSql.DataAnnotations.Column(DbType = "numeric(18,2)")]
        [DisplayName("数量")]
        public decimal? Quantity
        {
            get { return quantity; }
            set
            {
                // This is a lifted nullable comparison. Here null == null is true and skips the
                // update, while null against 0 is false, so 0 is stored and announced.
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
        [FreeSql.DataAnnotations.Column(DbType = "decimal(19,4)")]
        [DisplayName("单价")]
        public decimal UnitPrice
        {
            get { return unitPrice; }
            set
            {
                // A plain decimal comparison treats 5 and 5.00 as equal, so changing only the
                // scale raises no notification and leaves the old representation stored.
                if (unitPrice == value)
                {
                    return;
                }

                unitPrice = value;
                OnPropertyChanged("UnitPrice");
            }
        }

        /// <summary>
        /// 厨单数量
        /// </summary>
        [JsonProperty]
        [FreeSql.DataAnnotations.Column(DbType = "numeric(18,2)")]
        [DisplayName("厨单数量")]
        public decimal? PrnQty
        {
            // This has the same numeric(18,2) mapping and nullable equality rules as Quantity, but
            // it is held in a separate field. Changing one never updates the other.
            get { return prnQty; }
            set
            {
                if (prnQty == value)
                {
                    return;
                }

                prnQty = value;
                OnPropertyChanged("PrnQty");
            }
        }

        /// <summary>
        /// 备注
        /// </summary>
        [JsonProperty]
        [FreeSql.DataAnnotations.Column(StringLength = 300)]
        [DisplayName("备注")]
        public string Remark
        {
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
        /// 备注缓存
        /// </summary>
        [JsonProperty]
        [FreeSql.DataAnnotations.Column(IsIgnore =true)]
        public string RemarkCache
        {
            // IsIgnore means FreeSql maps no column for this value. It exists only on the object
            // and in its JSON, separate from the stored Remark.
            get { return remarkCache; }
            set
            {
                if (string.Equals(remarkCache, value, StringComparison.Ordinal))
                {
                    return;
                }

                remarkCache = value;
                OnPropertyChanged("RemarkCache");
            }
        }
        /// <summary>
        /// 商品备注 
        /// </summary>
        [JsonProperty]
        [DisplayName("商品备注")]
        public string PRemark
        {
            // Unlike Remark, no Column attribute sets a length for this property.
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

        /// <summary>
        /// 动作
        /// </summary>
        [JsonProperty]
        [FreeSql.DataAnnotations.Column(StringLength = 300)]
        public string Action
        {
            get { return action; }
            set
            {
                if (string.Equals(action, value, StringComparison.Ordinal))
                {
                    return;
                }

                action = value;
                OnPropertyChanged("Action");
            }
        }
        /// <summary>
        /// 打印分组 
        /// </summary>
        [DisplayName("打印分组")]
        public int? PrintGroup
        {
            // Unlike most properties here, this one carries neither JsonProperty nor a Column
            // attribute.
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
        /// 图片
        /// </summary>
        [JsonProperty]
        [FreeSql.DataAnnotations.Column(IsIgnore = true)]
        [DisplayName("图片")]
        public string PhotoUrl
        {
            // The path is always derived. For UserCode "A12" it yields "Product/A12.jpg", and a
            // null UserCode concatenates as empty, yielding "Product/.jpg".
            get { return "Product/" + UserCode + ".jpg"; }
            set
            {
                // The setter keeps no value. When the assigned value differs from the computed
                // path it only raises a notification, and reading the property still returns the
                // path built from UserCode.
                if (string.Equals(PhotoUrl, value, StringComparison.Ordinal))
                {
                    return;
                }

                OnPropertyChanged("PhotoUrl");
            }
        }

        /// <summary>
        /// 图片
        /// </summary>
        [JsonProperty]
        [FreeSql.DataAnnotations.Column(IsIgnore = true)]
        public string Picture
        {
            // This value is stored in its own field, independent of PhotoUrl, and IsIgnore keeps
            // it out of the mapped columns.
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
    }
}
