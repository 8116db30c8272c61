/*
 * Records one picture reference per product, persisted through FreeSql and serialized opt-in with
 * Newtonsoft. Synced and timestamp travel in JSON but are excluded from the database mapping. They
 * therefore hold per-instance state that a row freshly read from the table does not carry.
 * ProductName is derived from whichever product navigation is loaded, preferring
 * ProductsNamePrices, then ProductsLites, then an empty string.
 */
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using System.ComponentModel;
using DORVOLIO.Models.Dto;
using System.ComponentModel.DataAnnotations;

namespace DORVOLIO.Models.Entity
{
    /// <summary>
    /// Only JsonProperty members are serialized, which leaves both navigation properties out of
    /// JSON.
    /// </summary>
    [JsonObject(MemberSerialization.OptIn)]
    public class ProductsPics : DataTableBase
    {
        int id;
        /// <summary>
        /// ID
        /// </summary>
        [JsonProperty]
        [Column(IsIdentity = true)]
        public int ID { get => id; set { if (id == value) return; id = value; OnPropertyChanged(nameof(ID)); } }

        int? productID;
        /// <summary>
        /// 商品ID
        /// </summary>
        [JsonProperty]
        public int? ProductID { get => productID; set { if (productID == value) return; productID = value; OnPropertyChanged(nameof(ProductID)); } }


        /// <summary>
        /// 商品名称
        /// </summary>
        [JsonProperty]
        [Column(IsIgnore = true)]
        [DisplayName("名称")]
        public string ProductName { get => ProductsNamePrices?.ProductName ?? ProductsLites?.ProductName ?? ""; set { if (ProductName == value) return; OnPropertyChanged(nameof(ProductName)); } }

        /// <summary>
        /// Stored as a plain string; nothing here checks its contents.
        /// </summary>
        string pic;
        /// <summary>
        /// 图片
        /// </summary>
        [JsonProperty]
        [DisplayName("图片")]
        public string Pic { get => pic; set { if (pic == value) return; pic = value; OnPropertyChanged(nameof(Pic)); } }

        /// <summary>
        /// Not mapped to a column, so an instance loaded from the database starts with false.
        /// </summary>
        bool synced;
        [JsonProperty]
        [Column(IsIgnore = true)]
        public bool Synced { get => synced; set { if (synced == value) return; synced = value; OnPropertyChanged(nameof(Synced)); } }
        /// <summary>
        /// No name is passed to JsonProperty, so the lower-case property name is used as the JSON
        /// key.
        /// </summary>
        string _timestamp;
        [JsonProperty]
        [Column(IsIgnore = true, StringLength = 128)]
        public string timestamp { get => _timestamp; set { if (_timestamp == value) return; _timestamp = value; OnPropertyChanged(nameof(timestamp)); } }

        ProductsNameOnly productsLites;
        /// <summary>
        /// 商品集合
        /// </summary>
        [Navigate("ProductID")]
        public virtual ProductsNameOnly ProductsLites {
            get => productsLites;
            set {
                if (Equals(productsLites, value))
                    return;
                productsLites = value;
                // Raised before its own notification because ProductName falls back to this
                // navigation when ProductsNamePrices is null.
                OnPropertyChanged(nameof(ProductName));
                OnPropertyChanged(nameof(ProductsLites));
            }
        }

        ProductsNamePrice productsNamePrices;
        /// <summary>
        /// 商品集合
        /// </summary>
        [Navigate("ProductID")]
        public virtual ProductsNamePrice ProductsNamePrices {
            get => productsNamePrices;
            set {
                if (Equals(productsNamePrices, value))
                    return;
                productsNamePrices = value;
                // Takes precedence in ProductName; for example, with both navigations loaded, the
                // name comes from this object.
                OnPropertyChanged(nameof(ProductName));
                OnPropertyChanged(nameof(ProductsNamePrices));
            }
        }
    }
}
