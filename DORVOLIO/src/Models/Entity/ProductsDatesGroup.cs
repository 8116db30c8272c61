/*
 * Groups dated entries under one product. Details holds the ProductsDates rows whose GroupID
 * equals this ID, and ProductsNamePrices is loaded through ProductID. ProductName mirrors the
 * loaded product's name, or is empty when none is loaded. Its setter stores nothing, so the name
 * changes only through the navigation.
 */
using System.Collections.Generic;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using System.ComponentModel;
using DORVOLIO.Models.Dto;
using System.ComponentModel.DataAnnotations;
using FreeSql.Extensions.JsonMap;

namespace DORVOLIO.Models.Entity
{
    /// <summary>
    /// 商品日期组织
    /// </summary>
    public class ProductsDatesGroup : DataTableBase
    {
        int id;
        /// <summary>
        /// ID
        /// </summary>
        [Column(IsIdentity = true, IsPrimary = true)]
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
        public string ProductName { get => ProductsNamePrices?.ProductName ?? ""; set { if (ProductName == value) return; OnPropertyChanged(nameof(ProductName)); } }

        /// <summary>
        /// Each entry serializes only its JsonProperty members, so an entry's GroupID does not
        /// appear inside this list's JSON.
        /// </summary>
        List<ProductsDates> details;
        /// <summary>
        /// 商品日期组集合
        /// </summary>
        [JsonProperty]
        [Navigate(nameof(ProductsDates.GroupID))]
        public virtual List<ProductsDates> Details { get => details; set { if (Equals(details, value)) return; details = value; OnPropertyChanged(nameof(Details)); } }

        /// <summary>
        /// 商品集合
        /// </summary>
        ProductsNamePrice productsNamePrices;
        /// <summary>
        /// Sole source of ProductName here, with no fallback navigation. Setting it raises
        /// ProductName first so that bindings showing the name refresh along with the navigation
        /// itself.
        /// </summary>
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
