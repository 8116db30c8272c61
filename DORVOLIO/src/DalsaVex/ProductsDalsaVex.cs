/*
 * Maps the shared product columns of the menu table: key, names, discount, two prices, category
 * and tax. Setters write through the inherited Set; UserCode and Categories also raise
 * notifications for the read-only values derived from them. CategoryName and BarCode are computed
 * and marked IsIgnore, so FreeSql never reads or writes them. Categories is loaded by FreeSql
 * navigation through ClaseID. It has no JsonProperty, so opt-in serialization skips it.
 */
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;

namespace DalsaVex
{
    #region 产品
   
    /// <summary>产品</summary>
    [JsonObject(Newtonsoft.Json.MemberSerialization.OptIn), Table(Name = "menu", DisableSyncStructure = true)]
    public    class ProductsDalsaVex : DORVOLIO.Models.Dto.DataTableBase
    {
        #region 字段属性

        /// <summary>
        /// Primary key stored in column MenuID, at most 8 characters. If Set returns false the
        /// setter returns early; otherwise it raises a change for BarCode, which mirrors this
        /// value, and then calls OnPropertyChanged with no name.
        /// </summary>
        string userCode;
        /// <summary>编号</summary>
        [JsonProperty]
        [Column(StringLength = 8, IsPrimary = true, IsNullable = false, Name ="MenuID")]
        [DisplayName("编号")]
        public string UserCode { get => userCode; set { if (!Set(ref userCode, value)) return; OnPropertyChanged(nameof(BarCode)); OnPropertyChanged(); } }

        /// <summary>条码</summary>
        [JsonProperty]
        [Column(IsIgnore = true)]
        [DisplayName("条码")]
        public string BarCode => UserCode;

        string productName;
        /// <summary>产品名称</summary>
        [JsonProperty]
        [Column(IsNullable = false, Name = "NombreES")]
        [DisplayName("商品")]
        public string ProductName { get => productName; set => Set(ref productName, value); }

        string productName2;
        /// <summary>产品名称2</summary>
        [JsonProperty]
        [Column(StringLength = 80, IsNullable = false, Name = "NombreCN")]
        [DisplayName("中文名")]
        public string ProductName2 { get => productName2; set => Set(ref productName2, value); }

        /// <summary>
        /// Stored in Descuento as MySQL float(5,2), which holds values up to 999.99 with two
        /// decimals.
        /// </summary>
        float discount = 0f;
        /// <summary>折扣</summary>
        [JsonProperty]
        [Column(DbType = "float(5,2)", Name = "Descuento")]
        [DisplayName("折扣")]
        public float Discount { get => discount; set => Set(ref discount, value); }

        /// <summary>
        /// Maps to Precio1, and UnitPrice2 maps to Precio2; both are decimal(13,4) and default to
        /// 0.
        /// </summary>
        decimal unitPrice = 0.0000M;
        /// <summary>单价</summary>
        [JsonProperty]
        [Column(DbType = "decimal(13,4)", Name = "Precio1")]
        [DisplayName("售价")]
        public decimal UnitPrice { get => unitPrice; set => Set(ref unitPrice, value); }

        decimal unitPrice2 = 0.0000M;
        /// <summary>单价2</summary>
        [JsonProperty]
        [Column(DbType = "decimal(13,4)", Name = "Precio2")]
        [DisplayName("售价2")]
        public decimal UnitPrice2 { get => unitPrice2; set => Set(ref unitPrice2, value); }

        /// <summary>
        /// Defaults to category 1 and is the key the Categories navigation follows.
        /// </summary>
        short clase = 1;
        /// <summary>类别</summary>
        [JsonProperty]
        [DisplayName("类别ID")]
        public short ClaseID { get => clase; set => Set(ref clase, value); }

        /// <summary>
        /// Explicit override for CategoryName. The getter returns it if set, then the loaded
        /// category's NombreES, then "": with nothing assigned and Categories not loaded, the
        /// result is "".
        /// </summary>
        private string categoryName;

        /// <summary>类别名称</summary>
        [JsonProperty]
        [Column(IsIgnore = true)]
        [DisplayName("类别")]
        public string CategoryName { get => categoryName ?? Categories?.NombreES ?? ""; set => Set(ref categoryName, value); }

        /// <summary>
        /// When Set returns false nothing else fires; otherwise CategoryName is notified too,
        /// because its fallback reads this object.
        /// </summary>
        Menuclase categories;
        /// <summary>类别</summary>
        [Navigate(nameof(ClaseID))]
        public virtual Menuclase Categories { get => categories; set { if (!Set(ref categories, value)) return; OnPropertyChanged(nameof(CategoryName)); OnPropertyChanged(); } }

       /// <summary>
       /// Not a column, so each loaded instance starts at 0.1. The Range attribute declares 0 to 1
       /// for validators, but the setter accepts any float.
       /// </summary>
       float tax = 0.1f;

        /// <summary>税率</summary>
        [JsonProperty]
        [Column(IsIgnore = true)]
        [Range(0d, 1d, ErrorMessage = "{0}范围 (0.00 - 1.00)")]
        [DisplayName("税率")]
        public float Tax { get => tax; set => Set(ref tax, value); }

        #endregion
    }
    #endregion

}
