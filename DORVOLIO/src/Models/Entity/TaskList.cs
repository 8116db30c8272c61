/*
 * Maps a task record with a status code, task text, contents and an optional print-queue format.
 * Each setter raises a change notification only when it receives a different value. TaskList2
 * inherits every column and serialization setting unchanged as a second entity type.
 */
using DORVOLIO.EnumsRes;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using System.ComponentModel;

namespace DORVOLIO.Models.Entity
{

    [JsonObject(MemberSerialization.OptIn)]
    public class TaskList : Dto.DataTableBase
    {
        [Newtonsoft.Json.JsonProperty]
        [Column(IsIdentity = true)]
        [DisplayName("序号")]
        public int ID { get => id; set { if (id == value) return; id = value; OnPropertyChanged("ID"); } }

        [Newtonsoft.Json.JsonProperty]
        [Column(StringLength = 128)]
        [DisplayName("状态")]
        public string Code { get => code; set { if (code == value) return; code = value; OnPropertyChanged("Code"); } }

        [Newtonsoft.Json.JsonProperty]
        [Column(StringLength = -2)]
        [DisplayName("任务")]
        public string Task { get => task; set { if (task == value) return; task = value; OnPropertyChanged("Task"); } }

        [Newtonsoft.Json.JsonProperty]
        [Column(StringLength = -2)]
        [DisplayName("内容")]
        public string Contents { get => contents; set { if (contents == value) return; contents = value; OnPropertyChanged("Contents"); } }

        /// <summary>
        /// The enum is stored as an int column that accepts null.
        /// </summary>
        [Newtonsoft.Json.JsonProperty]
        [Column(MapType = typeof(int), IsNullable = true)]
        [DisplayName("格式")]
        public 打印队列格式? Format { get => format; set { if (format == value) return; format = value; OnPropertyChanged("Format"); } }

        int id;
        string code;
        string task;
        string contents;
        /// <summary>
        /// A new instance starts with format 无 rather than null, so the column is null only after
        /// an explicit null assignment.
        /// </summary>
        private 打印队列格式? format = 打印队列格式.无;
    }
    [JsonObject(MemberSerialization.OptIn)]
    public class TaskList2 : TaskList
    {
    }
}
