/*
 * Describes one full row of the menu table: it extends ProductsDalsaVex with flags, search text,
 * four more price columns, an image, an ordering number and pinyin fields. Each property stores
 * into its backing field through the inherited Set. With Newtonsoft opt-in serialization, only
 * members marked JsonProperty are written to or read from JSON. Both this class and its base map
 * to table menu with structure sync turned off, so FreeSql expects these columns to already exist.
 */
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using System.ComponentModel.DataAnnotations;

namespace DalsaVex
{
    #region 菜单

    /// <summary>菜单</summary>
    [JsonObject(Newtonsoft.Json.MemberSerialization.OptIn), Table(Name = "menu", DisableSyncStructure = true)]
    public   class Menu : ProductsDalsaVex
    {
        #region 字段属性

        /// <summary>
        /// No Column attribute, so FreeSql maps it by the property name as a plain int that starts
        /// at 0.
        /// </summary>
        int ventaTotal = 0;
        /// <summary>VentaTotal</summary>
        [JsonProperty]
        public int VentaTotal { get => ventaTotal; set => Set(ref ventaTotal, value); }

        /// <summary>
        /// Kept as sbyte in a tinyint(1) column with 0 as the default; nothing in the setter limits
        /// it to 0 or 1.
        /// </summary>
        sbyte bloqueado = 0;
        /// <summary>Bloqueado</summary>
        [JsonProperty]
        [Column(DbType = "tinyint(1)")]
        public sbyte Bloqueado { get => bloqueado; set => Set(ref bloqueado, value); }

        /// <summary>
        /// A separate column from the inherited UserCode key (MenuID); both hold at most 8
        /// characters, but nothing here links their values.
        /// </summary>
        string codigo;
        /// <summary>编号</summary>
        [JsonProperty]
        [Column(StringLength = 8, IsNullable = false)]
        public string Codigo { get => codigo; set => Set(ref codigo, value); }

        /// <summary>
        /// StringLength -1 makes FreeSql map this as an unsized text column rather than a
        /// fixed-length varchar.
        /// </summary>
        string consultaParcial;
        /// <summary>Busqueda parcial por los 3 idiomas mezclados</summary>
        [JsonProperty]
        [Column(StringLength = -1)]
        public string ConsultaParcial { get => consultaParcial; set => Set(ref consultaParcial, value); }

        string descripcion;
        /// <summary>描述</summary>
        [JsonProperty]
        [Column(IsNullable = false)]
        public string Descripcion { get => descripcion; set => Set(ref descripcion, value); }

        /// <summary>
        /// Precio3 to Precio6 extend the base class's Precio1 and Precio2; decimal(13,4) keeps four
        /// decimals and at most nine integer digits, e.g. 123456789.1234.
        /// </summary>
        decimal unitPrice3 = 0.0000M;
        /// <summary>单价3</summary>
        [JsonProperty]
        [Column(DbType = "decimal(13,4)", Name = "Precio3")]
        public decimal UnitPrice3 { get => unitPrice3; set => Set(ref unitPrice3, value); }

        decimal unitPrice4 = 0.0000M;
        /// <summary>单价4</summary>
        [JsonProperty]
        [Column(DbType = "decimal(13,4)", Name = "Precio4")]
        public decimal UnitPrice4 { get => unitPrice4; set => Set(ref unitPrice4, value); }

        decimal unitPrice5 = 0.0000M;
        /// <summary>单价5</summary>
        [JsonProperty]
        [Column(DbType = "decimal(13,4)", Name = "Precio5")]
        public decimal UnitPrice5 { get => unitPrice5; set => Set(ref unitPrice5, value); }

        decimal unitPrice6 = 0.0000M;
        /// <summary>单价6</summary>
        [JsonProperty]
        [Column(DbType = "decimal(13,4)", Name = "Precio6")]
        public decimal UnitPrice6 { get => unitPrice6; set => Set(ref unitPrice6, value); }

        /// <summary>
        /// The bytes go into a longblob column; setting them does not update DibujoMD5, which has
        /// its own setter and a NOT NULL column.
        /// </summary>
        byte[] dibujo;
        /// <summary>产品图片</summary>
        [JsonProperty]
        [Column(DbType = "longblob")]
        public byte[] Dibujo { get => dibujo; set => Set(ref dibujo, value); }

        string dibujoMD5;
        /// <summary>图片MD5</summary>
        [JsonProperty]
        [Column(StringLength = 40, IsNullable = false)]
        public string DibujoMD5 { get => dibujoMD5; set => Set(ref dibujoMD5, value); }

        string observacion;
        /// <summary>备注</summary>
        [JsonProperty]
        [Column(IsNullable = false)]
        public string Observacion { get => observacion; set => Set(ref observacion, value); }

        /// <summary>
        /// Plain int column that defaults to 0; sorting by it is left to whoever queries the table.
        /// </summary>
        int ordenNo = 0;
        /// <summary>展示顺序编号</summary>
        [JsonProperty]
        public int OrdenNo { get => ordenNo; set => Set(ref ordenNo, value); }

        string pinYin;
        /// <summary>PinYin</summary>
        [JsonProperty]
        [Column(StringLength = 200, IsNullable = false)]
        public string PinYin { get => pinYin; set => Set(ref pinYin, value); }

        /// <summary>
        /// Capped at 40 characters, while PinYin allows 200; neither is derived from the product
        /// names here.
        /// </summary>
        string primeraLetra;
        /// <summary>首个字母</summary>
        [JsonProperty]
        [Column(StringLength = 40, IsNullable = false)]
        public string PrimeraLetra { get => primeraLetra; set => Set(ref primeraLetra, value); }

        /// <summary>
        /// Same sbyte tinyint(1) form as Bloqueado, defaulting to 0.
        /// </summary>
        sbyte serRegalo = 0;
        /// <summary>送赠菜</summary>
        [JsonProperty]
        [Column(DbType = "tinyint(1)")]
        public sbyte SerRegalo { get => serRegalo; set => Set(ref serRegalo, value); }

        #endregion
    }
    #endregion

}
