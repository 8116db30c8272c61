/*
 * Reads only key names and values from the configWeb table, without syncing its schema.
 */
using FreeSql.DataAnnotations;
using Newtonsoft.Json;


namespace DORVOLIO.Models.Entity
{

    [Table(Name = "configWeb", DisableSyncStructure = true)]
    public class configWebLite
    {

        private string _keyname;

        [JsonProperty]
        [Column(StringLength = 128)]
        public string keyname { get => _keyname?.Replace("T-", ""); set => _keyname = value; }

        [JsonProperty]
        [Column(StringLength = 3000)]
        public string kevalue { get; set; }

    }
}
