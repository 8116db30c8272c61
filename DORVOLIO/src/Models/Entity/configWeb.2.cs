/*
 * Holds one key/value setting row for FreeSql and Json.NET: a key name, a value up to 3000
 * characters, a description, a numeric type, an optional flag and a group.
 */
using DORVOLIO.Models.Dto;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;

namespace DORVOLIO.Models.Entity
{
    /// <summary>
    /// OptIn serializes only members marked JsonProperty, so a property added without it stays out
    /// of JSON.
    /// </summary>
    [JsonObject(MemberSerialization.OptIn)]
    public class configWeb : DataTableBase
    {

        /// <summary>
        /// 编号
        /// </summary>
        [JsonProperty]
        [Column(IsIdentity = true)]
        public int ID { get; set; }

        [JsonProperty]
        [Column(StringLength = 128)]
        public string keyname { get; set; }

        [JsonProperty]
        [Column(StringLength = 3000)]
        public string kevalue { get; set; }

        [JsonProperty]
        [Column(StringLength = 128)]
        public string Descr { get; set; }

        [JsonProperty]
        public int KeyType { get; set; }

        private bool? _bitOnly = false;

        /// <summary>
        /// The getter turns a stored null into false, so readers never see null even though the
        /// setter accepts it.
        /// </summary>
        [JsonProperty]
        public bool? bitOnly { get => _bitOnly.GetValueOrDefault(); set => _bitOnly = value; }


        [JsonProperty]
        [Column(StringLength = 128)]
        public string keyGroup { get; set; } = "";

    }
}
