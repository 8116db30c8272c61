/*
 * Holds one row of the platoeliminado table. The row records a deleted dish: quantity, price,
 * discount and tax, the employee, table number and computer name, and the time of deletion. With
 * no Name in the Table attribute, FreeSql takes the table name from the class name; structure sync
 * is off. Only JsonProperty members are serialized, and every setter goes through the inherited
 * Set.
 */
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using System;

namespace DalsaVex
{
    #region 已删菜

    /// <summary>已删菜</summary>
    [JsonObject(Newtonsoft.Json.MemberSerialization.OptIn), Table(DisableSyncStructure = true)]
   public class platoeliminado : DORVOLIO.Models.Dto.DataTableBase
    {
        #region 字段属性

        /// <summary>
        /// Plain int column; 0 until assigned.
        /// </summary>
        int cantidad = 0;
        /// <summary>数量</summary>
        [JsonProperty]
        public int Cantidad { get => cantidad; set => Set(ref cantidad, value); }

        /// <summary>
        /// Codigo and MenuID are separate 8-character NOT NULL columns; nothing here sets one from
        /// the other.
        /// </summary>
        string codigo;
        /// <summary>编号</summary>
        [JsonProperty]
        [Column(StringLength = 8, IsNullable = false)]
        public string Codigo { get => codigo; set => Set(ref codigo, value); }

        /// <summary>
        /// Descuento and IVA use MySQL float(5,2), so at most 999.99 with two decimals.
        /// </summary>
        float descuento = 0;
        /// <summary>折扣</summary>
        [JsonProperty]
        [Column(DbType = "float(5,2)")]
        public float Descuento { get => descuento; set => Set(ref descuento, value); }

        /// <summary>
        /// FreeSql uses the InsertValueSql expression for this column on insert in place of the
        /// property value; the property itself starts as DateTime.MinValue.
        /// </summary>
        DateTime eliminarTiempo;
        /// <summary>删除时间</summary>
        [JsonProperty]
        [Column(DbType = "datetime", InsertValueSql = "'0000-00-00 00:00:00'")]
        public DateTime EliminarTiempo { get => eliminarTiempo; set => Set(ref eliminarTiempo, value); }

        short empleadoID = 0;
        /// <summary>员工ID</summary>
        [JsonProperty]
        public short EmpleadoID { get => empleadoID; set => Set(ref empleadoID, value); }

        /// <summary>
        /// Date-only column that also has an InsertValueSql expression, which FreeSql applies on
        /// insert in place of the property value.
        /// </summary>
        DateTime fecha;
        /// <summary>删除日期</summary>
        [JsonProperty]
        [Column(DbType = "date", InsertValueSql = "0000-00-00")]
        public DateTime Fecha { get => fecha; set => Set(ref fecha, value); }

        float iVA = 0;
        /// <summary>增值税率</summary>
        [JsonProperty]
        [Column(DbType = "float(5,2)")]
        public float IVA { get => iVA; set => Set(ref iVA, value); }

        /// <summary>
        /// Unsigned, so it cannot hold negative numbers; 0 until assigned.
        /// </summary>
        uint liquidacionNo = 0;
        /// <summary>结账单据号</summary>
        [JsonProperty]
        public uint LiquidacionNo { get => liquidacionNo; set => Set(ref liquidacionNo, value); }

        string menuID;
        /// <summary>菜品编号</summary>
        [JsonProperty]
        [Column(StringLength = 8, IsNullable = false)]
        public string MenuID { get => menuID; set => Set(ref menuID, value); }

        int mesaNo = 0;
        /// <summary>桌号</summary>
        [JsonProperty]
        public int MesaNo { get => mesaNo; set => Set(ref mesaNo, value); }

        string nombre;
        /// <summary>名称</summary>
        [JsonProperty]
        [Column(StringLength = 80, IsNullable = false)]
        public string Nombre { get => nombre; set => Set(ref nombre, value); }

        string observacion;
        /// <summary>备注</summary>
        [JsonProperty]
        [Column(IsNullable = false)]
        public string Observacion { get => observacion; set => Set(ref observacion, value); }

        /// <summary>
        /// At most 16 characters, NOT NULL.
        /// </summary>
        string ordenadorNombre;
        /// <summary>电脑名称</summary>
        [JsonProperty]
        [Column(StringLength = 16, IsNullable = false)]
        public string OrdenadorNombre { get => ordenadorNombre; set => Set(ref ordenadorNombre, value); }

        /// <summary>
        /// decimal(13,4) like the menu prices: four decimals, at most nine integer digits.
        /// </summary>
        decimal precio = 0.0000M;
        /// <summary>金额</summary>
        [JsonProperty]
        [Column(DbType = "decimal(13,4)")]
        public decimal Precio { get => precio; set => Set(ref precio, value); }

        /// <summary>
        /// Defaults to -1, not 0, so a row inserted without setting it stores -1 in this tinyint(1)
        /// column.
        /// </summary>
        sbyte precioIncluidoIVA = -1;
        /// <summary>IVA被包含</summary>
        [JsonProperty]
        [Column(DbType = "tinyint(1)")]
        public sbyte PrecioIncluidoIVA { get => precioIncluidoIVA; set => Set(ref precioIncluidoIVA, value); }

        #endregion
    }
    #endregion
}
