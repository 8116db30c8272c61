/*
 * Maps one extra barcode of a product to a FreeSql table, with its own quantity, purchase and sale
 * prices, and supplier. Each stored property's setter returns early when the value is unchanged;
 * otherwise it stores the value and raises OnPropertyChanged from DataTableBase. Only members
 * marked JsonProperty are serialized. ProductName and CompanyName are not columns: they are read
 * from the ProductsNamePrices and Suppliers navigation objects. The setters of those objects also
 * raise notifications for the derived names.
 */
using DORVOLIO.Models.Dto;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using BA = System.ComponentModel;

namespace DORVOLIO.Models.Entity
{
    /// <summary>
    ///  商品多条码表
    /// </summary>
    [JsonObject(MemberSerialization.OptIn)]
    public class ProductMultiBarcode : DataTableBase
    {
        /// <summary>
        /// Backing field for an identity column, so the database assigns the value on insert.
        /// </summary>
        private int id;
        /// <summary>
        /// 不能为空ID号
        /// </summary>
        [JsonProperty, Column(IsIdentity = true)]
        public Int32 ID
        {
            get { return id; }
            set
            {
                // The equality check keeps an assignment of the same value from raising a change
                // notification.
                if (id == value)
                {
                    return;
                }
                id = value;
                this.OnPropertyChanged(nameof(this.ID));
            }
        }
        /// <summary>
        /// Nullable so that the Required check can catch an unset product; "{0}" in the message is
        /// filled with the display name.
        /// </summary>
        private int? productID;
        /// <summary>
        /// 不能为空 
        /// </summary>
        [JsonProperty, DisplayName("商品ID"), Required(ErrorMessage = "{0}不能为空")]
        public int? ProductID
        {
            get { return productID; }
            set
            {
                if (productID == value) { return; }
                productID = value;
                this.OnPropertyChanged(nameof(this.ProductID));
            }
        }

        /// <summary>
        /// 不能为空   
        /// </summary>
        [JsonProperty, DisplayName("名称"), Column(IsIgnore = true)]
        public string ProductName
        {
            // The name comes from the loaded product navigation, so it is empty until
            // ProductsNamePrices is set. Column(IsIgnore) keeps it out of the table.
            get => ProductsNamePrices?.ProductName ?? "";
            set
            {
                // The assigned value is not stored; this setter only raises a notification when
                // the value differs from the name derived from the navigation.
                if (this.ProductName == value) { return; }
                this.OnPropertyChanged(nameof(this.ProductName));
            }
        }
        /// <summary>
        /// Column(StringLength = 128) sets the database column length for the barcode.
        /// </summary>
        private string barCode;
        /// <summary>
        /// 不能为空   
        /// </summary>
        [JsonProperty(), DisplayName("条码"), Required(ErrorMessage = "{0}不能为空"), Column(StringLength = 128)]
        public string BarCode
        {
            get => barCode;
            set
            {
                if (this.barCode == value) { return; }
                this.barCode = value;
                this.OnPropertyChanged(nameof(this.BarCode));
            }
        }
        private string userCode;
        /// <summary>
        /// 不能为空   
        /// </summary>
        [JsonProperty(), DisplayName("编号"), Required(ErrorMessage = "{0}不能为空"), Column(StringLength = 128)]
        public string UserCode
        {
            get => userCode;
            set
            {
                if (this.userCode == value) { return; }
                this.userCode = value;
                this.OnPropertyChanged(nameof(this.UserCode));
            }
        }

        /// <summary>
        /// Defaults to the local time when the object is created; the setters of the other
        /// properties do not update it.
        /// </summary>
        private DateTime _modifyDate = DateTime.Now;
        /// <summary>
        /// 编辑日期 
        /// </summary>
        [BA.DisplayName("编辑日期"), JsonProperty()]
        public DateTime ModifyDate
        {
            get => _modifyDate;
            set
            {
                if (_modifyDate == value) { return; }
                _modifyDate = value;
                this.OnPropertyChanged(nameof(this.ModifyDate));
            }
        }

        /// <summary>
        /// Defaults to 1, so a new barcode row counts one unit unless it is set otherwise.
        /// </summary>
        private int quantity=1;
        /// <summary>
        /// 不能为空
        /// </summary>
        [BA.DisplayName("数量"), JsonProperty()]
        public int Quantity
        {
            get => quantity;
            set
            {
                if (quantity == value) { return; }
                quantity = value;
                this.OnPropertyChanged(nameof(this.Quantity));
            }
        }
        /// <summary>
        /// The decimal(19,4) column type gives a precision of 19 with 4 digits after the point; the
        /// same type is used for Price.
        /// </summary>
        private decimal? pricePurchase;
        /// <summary>
        /// 不能为空
        /// </summary>
        [BA.DisplayName("进价"), JsonProperty(), Column(DbType = "decimal(19,4)")]
        public decimal? PricePurchase
        {
            get => pricePurchase;
            set
            {
                if (pricePurchase == value) { return; }
                pricePurchase = value;
                this.OnPropertyChanged(nameof(this.PricePurchase));
            }
        }
        private decimal? price;
        /// <summary>
        /// 不能为空
        /// </summary>
        [BA.DisplayName("卖价"), JsonProperty(), Column(DbType = "decimal(19,4)")]
        public decimal? Price
        {
            get => price;
            set
            {
                if (price == value) { return; }
                price = value;
                this.OnPropertyChanged(nameof(this.Price));
            }
        }
        /// <summary>
        /// Read-only and derived from Suppliers, so its change notification is raised by the
        /// Suppliers setter.
        /// </summary>
        [BA.DisplayName("供应商"), JsonProperty(), Column(IsIgnore = true)]
        public string CompanyName
        {
            get => Suppliers?.CompanyName ?? "";
        }
        /// <summary>
        /// Starts at 0 rather than null.
        /// </summary>
        int? supplierID = 0;
        /// <summary>
        /// 不能为空
        /// </summary>
        [BA.DisplayName("供应商ID"), JsonProperty()]
        public int? SupplierID
        {
            get => supplierID;
            set
            {
                if (supplierID == value) { return; }
                supplierID = value;
                this.OnPropertyChanged(nameof(this.SupplierID));
            }
        }
        /// <summary>
        /// Navigate(nameof(SupplierID)) tells FreeSql to load this supplier by matching SupplierID.
        /// </summary>
        SuppliersNameOnly suppliers;
        /// <summary>
        /// 供货商，如果未设置则无此值。
        /// </summary>
        [BA.DisplayName("供应商"), Navigate(nameof(SupplierID))]
        public virtual SuppliersNameOnly Suppliers
        {
            get => suppliers;
            set
            {
                // object.Equals also handles null on either side, so clearing an already empty
                // supplier raises no notification.
                if (object.Equals(this.suppliers, value)) { return; }
                this.suppliers = value;
                // The derived CompanyName is notified along with Suppliers, because it reads
                // through this object.
                this.OnPropertyChanged(nameof(this.CompanyName));
                this.OnPropertyChanged(nameof(this.Suppliers));
            }
        }
        /// <summary>
        /// Product navigation joined on ProductID; it supplies ProductName.
        /// </summary>
        ProductsNamePrice productsNamePrices;
        [Navigate(nameof(ProductID)), DisplayName("商品")]
        public virtual ProductsNamePrice ProductsNamePrices
        {
            get => productsNamePrices;
            set
            {
                if (object.Equals(this.productsNamePrices, value)) { return; }
                this.productsNamePrices = value;
                // The derived ProductName is notified too, because its getter reads through this
                // object.
                this.OnPropertyChanged(nameof(this.ProductName));
                this.OnPropertyChanged(nameof(this.ProductsNamePrices));
            }
        }
    }
}
