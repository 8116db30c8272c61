/*
 * Maps a narrow view onto the Config table, with DisableSyncStructure so FreeSql never alters that
 * table's schema; it holds an identity number, a user name up to 50 characters and a hidden flag.
 */
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using System.ComponentModel;

namespace DORVOLIO.Models.Dto
{
    [Table(Name = "Config", DisableSyncStructure = true)]
    public class ConfigNameOnly  :
        DataTableBase
    {

        [JsonProperty]
        [Column(IsIdentity = true)]
        [DisplayName("编号")]
        public int EmployeeID { get; set; }
        /// <summary>
        /// 用户名
        /// </summary>
        [JsonProperty]
        [Column(StringLength = 50)]
        [DisplayName("用户名")]
        public string UserID { get; set; }
        [JsonProperty]
        [DisplayName("隐藏")]
        public bool User_hide { get; set; }



    }
}
