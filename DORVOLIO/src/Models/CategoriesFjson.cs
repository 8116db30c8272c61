/*
 * Holds twelve nullable integer counters, DG1–DG8 and EDG1–EDG4, which the static ToString turns
 * into a JSON string. Each getter reads an unset or null value as 0, so callers and the serializer
 * always see numbers.
 */
using Newtonsoft.Json;
using System.ComponentModel;

namespace DORVOLIO.Models
{
    /// <summary>
    /// OptIn means only members carrying JsonProperty are written, and every property here has it.
    /// DisableSyncStructure keeps FreeSql from creating or altering a table for this type.
    /// </summary>
    [JsonObject(MemberSerialization.OptIn)]
    [FreeSql.DataAnnotations.Table(DisableSyncStructure = true)]
    public class CategoriesFjson
    {
        private int? _DG1;
        private int? _DG2;
        private int? _DG3;
        private int? _DG4;
        private int? _DG5;
        private int? _DG6;
        private int? _DG7;
        private int? _DG8;
        private int? _EDG1;
        private int? _EDG2;
        private int? _EDG3;
        private int? _EDG4;

        /// <summary>
        /// Setting null stores null, yet reading gives 0, so a null never reaches the output: DG1 =
        /// null serializes as "DG1":0.
        /// </summary>
        [JsonProperty]
        [DisplayName("组1")]
        public int? DG1 { get => _DG1 ?? 0; set => _DG1 = value; }

        [JsonProperty]
        public int? DG2 { get => _DG2 ?? 0; set => _DG2 = value; }
        [JsonProperty]
        public int? DG3 { get => _DG3 ?? 0; set => _DG3 = value; }

        [JsonProperty]
        public int? DG4 { get => _DG4 ?? 0; set => _DG4 = value; }

        [JsonProperty]
        public int? DG5 { get => _DG5 ?? 0; set => _DG5 = value; }

        [JsonProperty]
        public int? DG6 { get => _DG6 ?? 0; set => _DG6 = value; }

        [JsonProperty]
        public int? DG7 { get => _DG7 ?? 0; set => _DG7 = value; }

        [JsonProperty]
        public int? DG8 { get => _DG8 ?? 0; set => _DG8 = value; }

        [JsonProperty]
        public int? EDG1 { get => _EDG1 ?? 0; set => _EDG1 = value; }

        [JsonProperty]
        public int? EDG2 { get => _EDG2 ?? 0; set => _EDG2 = value; }

        [JsonProperty]
        public int? EDG3 { get => _EDG3 ?? 0; set => _EDG3 = value; }

        [JsonProperty]
        public int? EDG4 { get => _EDG4 ?? 0; set => _EDG4 = value; }




        /// <summary>
        /// Serializes any object passed in, not just this type; null becomes a fresh instance whose
        /// twelve properties all write as 0.
        /// </summary>
        public static string ToString(object fJsons)
        {
            return JsonConvert.SerializeObject(fJsons ?? new CategoriesFjson());
        }

    }
}
