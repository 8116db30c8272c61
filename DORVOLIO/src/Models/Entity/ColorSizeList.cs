/*
 * Defines the size and colour code table as ID and Name pairs, both required and both serialized.
 * The three constructors cover creating a row from nothing, from a code and a name, or from a code
 * alone. InitDates supplies a fixed starting set of these pairs.
 */
using DORVOLIO.Models.Dto;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using System.Collections.Generic;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;

namespace DORVOLIO.Models.Entity
{
    //18、【规格型号颜色】
    [JsonObject(MemberSerialization.OptIn)]
    public class ColorSizeList : DataTableBase
    {
        /// <summary>
        /// The ID is set by the caller, not generated by the database. In the error message, {0} is
        /// filled with the display name 代号.
        /// </summary>
        [Required(ErrorMessage = "{0}不能为空")]
        [JsonProperty]
        [Column(IsPrimary = true)]
        [DisplayName("代号")]
        public int ID { get; set; }

        /// <summary>
        /// The Required check rejects a null name on validation. The message is built from the
        /// display name 型号颜色.
        /// </summary>
        [Required(ErrorMessage = "{0}不能为空")]
        [JsonProperty]
        [DisplayName("型号颜色")]
        public string Name { get; set; }

        /// <summary>
        /// Gives FreeSql and Json.NET a way to create rows without arguments before filling in the
        /// properties.
        /// </summary>
        public ColorSizeList()
        {

        }

        /// <summary>
        /// Takes the caller's code and name as given, with no checks.
        /// </summary>
        public ColorSizeList(int code, string name)
        {
            this.ID = code; this.Name = name;
        }

        /// <summary>
        /// Uses the code's text as the name. For example, a code of 5 produces the name "5".
        /// </summary>
        public ColorSizeList(int code)
        {
            this.ID = code; this.Name = code.ToString();
        }

        /// <summary>
        /// Each call builds a new list of 60 entries. The codes are not contiguous: 26, 28 to 48,
        /// the even numbers 50 to 60, and 80 are absent. From 82 onward the codes alternate between
        /// two naming series.
        /// </summary>
        public static List<ColorSizeList> InitDates()
        {
            var lstColorSizeList = new List<ColorSizeList>()
            {
                new ColorSizeList(11, "XS"),
                new ColorSizeList(12, "S/M"),
                new ColorSizeList(13, "S"),
                new ColorSizeList(14, "M/L"),
                new ColorSizeList(15, "M"),
                new ColorSizeList(16, "L/XL"),
                new ColorSizeList(17, "L"),
                new ColorSizeList(18, "XL/XXL"),
                new ColorSizeList(19, "XL"),
                new ColorSizeList(20, "XXL/3XL"),
                new ColorSizeList(21, "XXL"),
                new ColorSizeList(22, "3XL/4XL"),
                new ColorSizeList(23, "3XL"),
                new ColorSizeList(24, "4XL/5XL"),
                new ColorSizeList(25, "4XL"),
                new ColorSizeList(27, "5XL"),
                new ColorSizeList(49, "T1"),
                new ColorSizeList(51, "T2"),
                new ColorSizeList(53, "T3"),
                new ColorSizeList(55, "T4"),
                new ColorSizeList(57, "T5"),
                new ColorSizeList(59, "T6"),
                new ColorSizeList(61, "1-2M"),
                new ColorSizeList(62, "3-4M"),
                new ColorSizeList(63, "5-6M"),
                new ColorSizeList(64, "7-8M"),
                new ColorSizeList(65, "9-10M"),
                new ColorSizeList(66, "11-12M"),
                new ColorSizeList(67, "13-14M"),
                new ColorSizeList(68, "15-16M"),
                new ColorSizeList(69, "17-18M"),
                new ColorSizeList(70, "19-20M"),
                new ColorSizeList(71, "21-22M"),
                new ColorSizeList(72, "23-24M"),
                new ColorSizeList(73, "25-26M"),
                new ColorSizeList(74, "27-28M"),
                new ColorSizeList(75, "29-30M"),
                new ColorSizeList(76, "31-32M"),
                new ColorSizeList(77, "33-34M"),
                new ColorSizeList(78, "35-36M"),
                new ColorSizeList(79, " 5"),
                new ColorSizeList(81,"5 1/2"),
                new ColorSizeList(82,"2A"),
                new ColorSizeList(83," 6"),
                new ColorSizeList(84,"4A"),
                new ColorSizeList(85,"6A"),
                new ColorSizeList(86,"6 1/2"),
                new ColorSizeList(87," 7"),
                new ColorSizeList(88,"8A"),
                new ColorSizeList(89,"7 1/2"),
                new ColorSizeList(90,"10A"),
                new ColorSizeList(91," 8"),
                new ColorSizeList(92,"12A"),
                new ColorSizeList(93,"8 1/2"),
                new ColorSizeList(94,"14A"),
                new ColorSizeList(95,"9"),
                new ColorSizeList(96,"16A"),
                new ColorSizeList(97,"9 1/2"),
                new ColorSizeList(98,"18A"),
                new ColorSizeList(99,"U")
            };

            // Callers get their own list and can change it without affecting later calls.
            return lstColorSizeList;
        }
    }
}
