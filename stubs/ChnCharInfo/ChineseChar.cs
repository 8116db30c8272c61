// Plain stand-in for ChineseChar of ChnCharInfo.dll (Microsoft Visual Studio International Pack), which no registry
// serves. It tells a Chinese character by its Unicode block; it holds no pinyin dictionary (that would outgrow its
// only callers, the pinyin sort comparers), so a character's one "pinyin" is the character itself and Chinese
// names sort by code point.
using System;
using System.Collections.ObjectModel;

namespace Microsoft.International.Converters.PinYinConverter
{
    public class ChineseChar
    {
        public ChineseChar(char ch)
        {
            if (!IsValidChar(ch)) throw new NotSupportedException($"'{ch}' is not a Chinese character.");
            Pinyins = new ReadOnlyCollection<string>(new[] { ch.ToString() });
        }

        public ReadOnlyCollection<string> Pinyins { get; }

        /// <summary>True for a character of the CJK Unified Ideographs block.</summary>
        public static bool IsValidChar(char ch) => ch >= '\u4E00' && ch <= '\u9FFF';
    }
}
