/*
 * Supplies keys and orderings for grouping ResOrdersMenu lines by category. GroupName turns each
 * line into a CategoryGroup key. Because CategoryGroup is a record, lines whose CategoryID,
 * PrintGroup and CategoryName all match land in one group. The static callbacks then sort those
 * groups by PrintGroup text plus name, by name using pinyin rules, by ID, or by PrintGroup then
 * ID. GroupItemOrderCallback sorts the lines within one group. The string comparers can also be
 * used on their own.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using Newtonsoft.Json;

namespace DORVOLIO.Models.Dto;

public record CategoryGroup : IComparable<CategoryGroup>
{
  [JsonProperty]
  public int CategoryID { get; set; }

  [DisplayName("打印分组")]
  public int PrintGroup { get; set; }

  [DisplayName("类别")]
  [JsonProperty]
  public string? CategoryName { get; set; }
  
  public override string ToString()
  {
    return CategoryName;
  }

  public int CompareTo(CategoryGroup other)
  {
    // Compares the print group as text joined to the name, so PrintGroup 10 with "Soup" gives
    // "10Soup", which sorts before "2Bread" because '1' precedes '2'; a null name adds nothing to
    // the text.
    return string.Compare(PrintGroup.ToString() + CategoryName, other.PrintGroup.ToString() + other.CategoryName, StringComparison.OrdinalIgnoreCase);
  }

  /// <summary>
  /// Gives the same ordering as CompareTo.
  /// </summary>
  public int CompareName(CategoryGroup other)
  {
    return string.Compare(PrintGroup.ToString() + CategoryName, other.PrintGroup.ToString() + other.CategoryName, StringComparison.OrdinalIgnoreCase);
  }
  /// <summary>
  /// Key selector for GroupBy; a null CategoryID or PrintGroup on a line becomes 0 in the key.
  /// </summary>
  public static Func<ResOrdersMenu, object> GroupName = a => new CategoryGroup { CategoryID = a.CategoryID.GetValueOrDefault(), PrintGroup = a.PrintGroup.GetValueOrDefault(), CategoryName = a.CategoryName };

  /// <summary>
  /// OrderBy's default comparer uses the IComparable implementation, so this ordering is
  /// CompareTo's; every key must be a CategoryGroup or the cast throws.
  /// </summary>
  public static IOrderedEnumerable<IGrouping<object, ResOrdersMenu>> GroupOrderCallback(IEnumerable<IGrouping<object, ResOrdersMenu>> group) => group.OrderBy(i => (CategoryGroup)i.Key);
  public static IOrderedEnumerable<IGrouping<object, ResOrdersMenu>> GroupOrderByName(IEnumerable<IGrouping<object, ResOrdersMenu>> group) => group.OrderBy(i => ((CategoryGroup)i.Key).CategoryName, new OrdinalPinyinSortComparer());
  public static IOrderedEnumerable<IGrouping<object, ResOrdersMenu>> GroupOrderByIDCallback(IEnumerable<IGrouping<object, ResOrdersMenu>> group) => group.OrderBy(i => ((CategoryGroup)i.Key).CategoryID);
  public static IOrderedEnumerable<IGrouping<object, ResOrdersMenu>> GroupOrderByPrintGroupAndIDCallback(IEnumerable<IGrouping<object, ResOrdersMenu>> group) => group.OrderBy(i => ((CategoryGroup)i.Key).PrintGroup).ThenBy(i => ((CategoryGroup)i.Key).CategoryID);
  
  public static IOrderedEnumerable<ResOrdersMenu> GroupItemOrderCallback(IGrouping<object, ResOrdersMenu> group) => group.OrderBy(i => i.PrintGroup);

}

public class OrdinalSortComparer : IComparer<string?>
{
  public int Compare(string? stringA, string? stringB)
  {
    return string.Compare(stringA, stringB, StringComparison.OrdinalIgnoreCase);
  }
}
public class OrdinalPinyinSortComparer : IComparer<string?>
{
  /// <summary>
  /// Reduces each Chinese character to the first letter of its first listed reading and keeps every
  /// other character unchanged, so a two-character Chinese name becomes two letters.
  /// </summary>
  private string GetPinyin(string chineseName)
  {
    var pinyinName = string.Empty;
    foreach (char c in chineseName)
    {
      if (Microsoft.International.Converters.PinYinConverter.ChineseChar.IsValidChar(c))
      {
        Microsoft.International.Converters.PinYinConverter.ChineseChar chineseChar = new(c);
        pinyinName += chineseChar.Pinyins[0].ToString()[0];
      }
      else
        pinyinName += c.ToString();
    }
    return pinyinName;
  }
  
  /// <summary>
  /// Names starting with a Chinese character sort after all others: x "Apple" against y "牛肉"
  /// returns -1. Two Chinese-led names compare only by their letter strings, so names with the same
  /// initials compare equal. Null or empty strings count as not Chinese and fall through to the
  /// ordinal case-insensitive result.
  /// </summary>
  public int Compare(string? x, string? y)
  {
    var strCmp = string.Compare(x, y, StringComparison.OrdinalIgnoreCase);
    var xc = !string.IsNullOrEmpty(x) && Microsoft.International.Converters.PinYinConverter.ChineseChar.IsValidChar(Convert.ToChar(x.Substring(0,1)));
    var yc = !string.IsNullOrEmpty(y) && Microsoft.International.Converters.PinYinConverter.ChineseChar.IsValidChar(Convert.ToChar(y.Substring(0,1)));
    if (xc && yc)
    {
      return string.Compare(GetPinyin(x), GetPinyin(y), StringComparison.OrdinalIgnoreCase);
    }
    else if (xc)
    {
      return 1;
    }
    else if (yc)
    {
      return -1;
    }
    else
    {
      return strCmp;
    }
  }
}
public class OrdinalPinyinHybirdSortComparer : IComparer<string?>
{
  private string GetPinyin(string chineseName)
  {
    var pinyinName = string.Empty;
    foreach (char c in chineseName)
    {
      if (Microsoft.International.Converters.PinYinConverter.ChineseChar.IsValidChar(c))
      {
        Microsoft.International.Converters.PinYinConverter.ChineseChar chineseChar = new(c);
        pinyinName += chineseChar.Pinyins[0].ToString()[0];
      }
      else
        pinyinName += c.ToString();
    }
    return pinyinName;
  }

  /// <summary>
  /// Looks only at the first character of each string, reduced to a pinyin initial when it is
  /// Chinese; if either string is null or empty, the pair counts as equal.
  /// </summary>
  public int Compare(string? x, string? y)
  {
    if (string.IsNullOrEmpty(x) || string.IsNullOrEmpty(y)) return 0;
    var pinA = GetPinyin(x.Substring(0, 1));
    var pinB = GetPinyin(y.Substring(0, 1));
    return string.Compare(pinA, pinB, StringComparison.OrdinalIgnoreCase);
  }
}
