/*
 * Defines FreeSql-mapped entities that tie products to named groups. ProductGroup owns a list of
 * ProductGroupDetails rows, matched on each row's GroupID. Each detail row is a
 * ProductSalesTemplate row plus that GroupID, and it reaches its Products row through ProductID.
 * Every setter returns early on an equal value and otherwise raises OnPropertyChanged, so bound
 * views refresh only on real changes.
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
    #region 日期和价格模板

    /// <summary>
    /// 商品价格模板
    /// </summary>
    public class ProductSalesTemplate : DataTableBase
    {
        /// <summary>
        /// Identity primary key, so the database assigns it on insert.
        /// </summary>
        int id;
        /// <summary>
        /// ID
        /// </summary>
        [Column(IsIdentity = true, IsPrimary = true)]
        public int ID { get => id; set { if (id == value) return; id = value; OnPropertyChanged(nameof(ID)); } }
        /// <summary>
        /// Foreign key read by the Products navigation below.
        /// </summary>
        int productID;
        /// <summary>
        /// 商品
        /// </summary>
        public int ProductID { get => productID; set { if (productID == value) return; productID = value; OnPropertyChanged(nameof(ProductID)); } }

        Products products;
        /// <summary>
        /// 商品
        /// </summary>
        [JsonProperty]
        [Navigate(nameof(ProductID))]
        public virtual Products Products { get => products; set { if (Equals(products, value)) return; products = value; OnPropertyChanged(nameof(Products)); } }
    }

    /// <summary>
    /// 商品日期或者价格模板组
    /// </summary>
    public class ProductGroupDetails : ProductSalesTemplate
    {
        /// <summary>
        /// Matched by ProductGroup.Details; for example, a detail with GroupID 3 appears in the
        /// Details of the group whose ID is 3.
        /// </summary>
        int groupID;
        /// <summary>
        /// 组ID
        /// </summary>
        public int GroupID { get => groupID; set { if (groupID == value) return; groupID = value; OnPropertyChanged(nameof(GroupID)); } }
    }

    /// <summary>
    /// 商品日期或者价格模板组
    /// </summary>
    public class ProductGroup : DataTableBase
    {
        int id;
        /// <summary>
        /// ID
        /// </summary>
        [Column(IsIdentity = true, IsPrimary = true)]
        public int ID { get => id; set { if (id == value) return; id = value; OnPropertyChanged(nameof(ID)); } }

        string groupName;
        /// <summary>
        /// 组名
        /// </summary>
        [DisplayName("组名")]
        public string GroupName { get => groupName; set { if (groupName == value) return; groupName = value; OnPropertyChanged(nameof(GroupName)); } }

        /// <summary>
        /// One-to-many: FreeSql fills this with the ProductGroupDetails rows whose GroupID equals
        /// this ID. List does not override Equals, so only assigning the very same list instance is
        /// skipped without a notification.
        /// </summary>
        List<ProductGroupDetails> details;
        /// <summary>
        /// 商品日期组集合
        /// </summary>
        [JsonProperty]
        [Navigate(nameof(ProductGroupDetails.GroupID))]
        public virtual List<ProductGroupDetails> Details { get => details; set { if (Equals(details, value)) return; details = value; OnPropertyChanged(nameof(Details)); } }
    }

    #endregion

}
