/*
 * Maps rows of the ResOrderDetails table to a change-notifying object that carries a line's code,
 * dish name, quantities, action text, remark and print routing. Setters compare with the stored
 * value and notify only on a change, except Option2, which notifies on every assignment.
 * PrintGroup is serialized but not stored, while the other properties map to columns.
 * DisableSyncStructure keeps FreeSql from altering the table.
 */
using DORVOLIO.Enums;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using System;
using System.ComponentModel;
using System.Diagnostics;
using System.Diagnostics.CodeAnalysis;

namespace DORVOLIO.Models.Dto
{
    /// <summary>
    /// OptIn limits JSON to the JsonProperty members, and all eight properties here carry it.
    /// </summary>
    [JsonObject(MemberSerialization.OptIn)]
    [Table(Name = "ResOrderDetails", DisableSyncStructure = true)]
    public class TicketCookDetails : DataTableBase
    {
        /// <summary>
        /// 需要验证唯一
        /// </summary>
        [JsonProperty]
        [Column(StringLength = 128)]
        [DisplayName("编号")]
        public string UserCode
        {
            get => _UserCode;
            set
            {
                if (string.Equals(_UserCode, value, StringComparison.Ordinal)) return;
                _UserCode = value;
                OnPropertyChanged(nameof(UserCode));
            }
        }

        /// <summary>
        /// 菜品
        /// </summary>
        [JsonProperty]
        [Column(StringLength = 128)]
        [DisplayName("菜品")]
        public string ProductName
        {
            get => _ProductName;
            set
            {
                if (string.Equals(_ProductName, value, StringComparison.Ordinal)) return;
                _ProductName = value;
                OnPropertyChanged(nameof(ProductName));
            }
        }

        /// <summary>
        /// 数量
        /// </summary>
        [JsonProperty]
        [Column(DbType = "numeric(18,2)")]
        [DisplayName("数量")]
        public decimal? Quantity
        {
            // Nullable, so a line can exist without a quantity; the numeric(18,2) column keeps two
            // decimal places.
            get => _Quantity;
            set
            {
                if (_Quantity == value) return;
                _Quantity = value;
                OnPropertyChanged(nameof(Quantity));
            }
        }

        /// <summary>
        /// 数量
        /// </summary>
        [JsonProperty]
        [Column(DbType = "numeric(18,2)")]
        [DisplayName("厨单数量")]
        public decimal? PrnQty
        {
            // Set independently of Quantity; this is the amount shown as 厨单数量, stored in the same
            // numeric(18,2) column type.
            get => _PrnQty;
            set
            {
                if (_PrnQty == value) return;
                _PrnQty = value;
                OnPropertyChanged(nameof(PrnQty));
            }
        }

        /// <summary>
        /// 操作
        /// </summary>
        [JsonProperty]
        [Column(StringLength = 300)]
        public string Action
        {
            // Up to 300 characters; this is the only property here without a DisplayName.
            get => _action;
            set
            {
                if (string.Equals(_action, value, StringComparison.Ordinal)) return;
                _action = value;
                OnPropertyChanged(nameof(Action));
            }
        }

        /// <summary>
        /// 备注
        /// </summary>
        [JsonProperty]
        [Column(StringLength = 300)]
        [DisplayName("备注")]
        public string Remark
        {
            get => _remark;
            set
            {
                if (string.Equals(_remark, value, StringComparison.Ordinal)) return;
                _remark = value;
                OnPropertyChanged(nameof(Remark));
            }
        }

        /// <summary>
        /// 打印分组
        /// </summary>
        [JsonProperty]
        [Column(IsIgnore = true)]
        [DisplayName("打印分组")]
        public int? PrintGroup
        {
            // IsIgnore keeps this out of the table, so on a row read from the database it stays
            // null until code assigns it.
            get => _printgroup;
            set
            {
                if (_printgroup == value) return;
                _printgroup = value;
                OnPropertyChanged(nameof(PrintGroup));
            }
        }   
        /// <summary>
        /// 指定打印通道
        /// </summary>
        [JsonProperty]
        [Column(MapType =typeof(int))]
        [DisplayName("指定打印通道")]
        public PrintChannel? Option2
        {
            // Stored as an int through MapType. The setter has no equality check, so assigning the
            // same value still raises a notification.
            get { return _PrintOpion2; }
            set { _PrintOpion2=value; OnPropertyChanged(nameof(Option2)); }
        }



        #region
        /// <summary>
        /// No initializers, so every property reads null until it is assigned.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private string _UserCode;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private string _ProductName;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private decimal? _Quantity;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private decimal? _PrnQty;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private string _action;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private string _remark;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private int? _printgroup;
        [DebuggerBrowsable(DebuggerBrowsableState.Never)] private PrintChannel? _PrintOpion2;

        #endregion  


    }
}
