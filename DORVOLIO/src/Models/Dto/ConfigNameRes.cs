/*
 * Holds one user's identity, stored password, admin flag and hidden flag from the table named
 * after Entity.Config, plus an unmapped Password. Each setter compares ordinally or by value,
 * returns early on no change, and otherwise stores the value and calls OnPropertyChanged. Without
 * a JsonObject opt-in, Newtonsoft serializes every public property, Password included.
 * DisableSyncStructure keeps FreeSql from changing the table.
 */
using Newtonsoft.Json;
using System.ComponentModel;
using System.Diagnostics;
using FreeSql.DataAnnotations;

namespace DORVOLIO.Models.Dto
{
    /// <summary>
    /// KEY 配置表
    /// </summary>
    [Table(Name = nameof(Entity.Config), DisableSyncStructure = true)]
    public class ConfigNameRes : DataTableBase
    {
        /// <summary>
        /// Reads the same Config table as ConfigLite but covers only the login and admin columns.
        /// Its Position values set column order 1 to 5.
        /// </summary>
        [JsonProperty]
        [Column(IsIdentity = true, Position = 1)]
        [DisplayName("ID")]
        public int EmployeeID { get => Field_EmployeeID; set { if (Field_EmployeeID == value) return; Field_EmployeeID = value; OnPropertyChanged(nameof(EmployeeID)); } }
        /// <summary>
        /// Backing fields sit below their properties and are hidden from the debugger.
        /// </summary>
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private int Field_EmployeeID;


        /// <summary>
        /// UserID matches the column name directly; it is the same column ConfigLite exposes as
        /// Username.
        /// </summary>
        [JsonProperty]
        [Column(StringLength = 50, Position = 2)]
        [DisplayName("用户名")]
        public string UserID { get => Field_UserID; set { if (string.Equals(Field_UserID, value, System.StringComparison.Ordinal)) return; Field_UserID = value; OnPropertyChanged(nameof(UserID)); } }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string Field_UserID;


        /// <summary>
        /// IsIgnore keeps Password off the table. UserPW at position 3 is the stored value,
        /// although both carry the label 密码.
        /// </summary>
        [JsonProperty]
        [Column(IsIgnore = true)]
        [DisplayName("密码")]
        public string Password { get => Field_Password; set { if (string.Equals(Field_Password, value, System.StringComparison.Ordinal)) return; Field_Password = value; OnPropertyChanged(nameof(Password)); } }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string Field_Password;


        [JsonProperty]
        [Column(StringLength = 50, Position = 3)]
        [DisplayName("密码")]
        public string UserPW { get => Field_UserPW; set { if (string.Equals(Field_UserPW, value, System.StringComparison.Ordinal)) return; Field_UserPW = value; OnPropertyChanged(nameof(UserPW)); } }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private string Field_UserPW;



        [JsonProperty]
        [Column(Name = "Config", Position = 4)]
        [DisplayName("管理员")]
        public bool ConfigK { get => Field_ConfigK; set { if (Field_ConfigK == value) return; Field_ConfigK = value; OnPropertyChanged(nameof(ConfigK)); } }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool Field_ConfigK;



        /// <summary>
        /// Unlike ConfigLite's User_hide, this is a plain bool with no null fallback, and its label
        /// reads 禁用 instead of 隐藏.
        /// </summary>
        [JsonProperty]
        [Column(Position = 5)]
        [DisplayName("禁用")]
        public bool User_hide { get => Field_User_hide; set { if (Field_User_hide == value) return; Field_User_hide = value; OnPropertyChanged(nameof(User_hide)); } }
        [DebuggerBrowsable(DebuggerBrowsableState.Never)]
        private bool Field_User_hide;
    }
}
