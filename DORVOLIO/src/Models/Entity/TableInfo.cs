using FreeSql.DataAnnotations;
using System.ComponentModel;

namespace DORVOLIO.Models.Entity
{
    /// <summary>
    /// 表信息
    /// </summary>
    /// <remarks>
    /// 此表可能存在于其他数据库，所以需要禁止自动创建表格结构同步
    /// </remarks>
    [Table(DisableSyncStructure = true)]
    public class TableInfo
    {
        /// <summary>
        /// 表名
        /// </summary>
        [DisplayName("表名")]
        public string Name { get; set; }
        /// <summary>
        /// 行数
        /// </summary>
        [DisplayName("记录行数")]
        public long Rows { get; set; }
    }
}
