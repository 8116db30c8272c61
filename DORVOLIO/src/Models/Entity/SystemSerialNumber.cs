/*
 * Holds one database row with an identity key and nine nullable integer counters, S0 to S6 and R0
 * and R1. Because the class uses opt-in member serialization, JSON output includes only the
 * properties marked with JsonProperty. Each setter compares the new value with its backing field
 * and returns early when they are equal, so OnPropertyChanged from DataTableBase fires only on a
 * real change. An unset counter stays null rather than zero.
 */
using FreeSql.DataAnnotations;
using Newtonsoft.Json;

namespace DORVOLIO.Models.Entity
{

    //流水号


    [JsonObject(MemberSerialization.OptIn)]
    public class SystemSerialNumber:Dto.DataTableBase
    {
        /// <summary>
        /// The database assigns ID on insert because it is an identity column.
        /// </summary>
        [Newtonsoft.Json.JsonProperty]
        [Column(IsIdentity = true)]
        public int ID { get => id; set { if (id == value) return; id = value; OnPropertyChanged("ID"); } }
        [Newtonsoft.Json.JsonProperty]
        public int? S0
        {
            get => s0;
            set
            {
                // Lifted equality on int? means assigning null over null raises no event, while
                // changing null to 0 counts as a change.
                if (s0 == value) return;
                s0 = value;
                OnPropertyChanged("S0");
            }
        }
        [Newtonsoft.Json.JsonProperty]
        public int? S1
        {
            get => s1;
            set
            {
                if (s1 == value) return;
                s1 = value;
                OnPropertyChanged("S1");
            }
        }
        [Newtonsoft.Json.JsonProperty]
        public int? S2
        {
            get => s2;
            set
            {
                if (s2 == value) return;
                s2 = value;
                OnPropertyChanged("S2");
            }
        }

        [Newtonsoft.Json.JsonProperty]
        public int? S3
        {
            get => s3;
            set
            {
                if (s3 == value) return;
                s3 = value;
                OnPropertyChanged("S3");
            }
        }

        [Newtonsoft.Json.JsonProperty]
        public int? S4
        {
            get => s4;
            set
            {
                if (s4 == value) return;
                s4 = value;
                OnPropertyChanged("S4");
            }
        }

        [Newtonsoft.Json.JsonProperty]
        public int? S5
        {
            get => s5;
            set
            {
                if (s5 == value) return;
                s5 = value;
                OnPropertyChanged("S5");
            }
        }

        [Newtonsoft.Json.JsonProperty]
        public int? S6
        {
            get => s6;
            set
            {
                if (s6 == value) return;
                s6 = value;
                OnPropertyChanged("S6");
            }
        }

        [Newtonsoft.Json.JsonProperty]
        public int? R0
        {
            get => r0;
            set
            {
                if (r0 == value) return;
                r0 = value;
                OnPropertyChanged("R0");
            }
        }


        [Newtonsoft.Json.JsonProperty]
        public int? R1
        {
            get => r1;
            set
            {
                if (r1 == value) return;
                r1 = value;
                OnPropertyChanged("R1");
            }
        }

        /// <summary>
        /// The backing fields have no JsonProperty, so opt-in serialization skips them and writes
        /// only the public properties.
        /// </summary>
        int id;
        int? s0;
        int? s1;
        int? s2;
        int? s3;
        int? s4;
        int? s5;
        int? s6;
        int? r0;
        int? r1;

    }
}
