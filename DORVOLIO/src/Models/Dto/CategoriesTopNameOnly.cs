/*
 * Maps a top-level category row of the CategoriesParents table, together with its child
 * CategoriesLite list linked by a FreeSql navigation, as a bindable object for BootstrapBlazor
 * grids and Newtonsoft JSON. Each setter returns early on an equal value and otherwise stores it
 * and raises a change notification, so bound views refresh only on real changes.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
namespace DORVOLIO.Models.Dto;

/// <summary>
/// Opt-in serialization writes only members marked JsonProperty, which here covers all four
/// properties.
/// </summary>
[Newtonsoft.Json.JsonObject(Newtonsoft.Json.MemberSerialization.OptIn)]
[FreeSql.DataAnnotations.Table(Name = "CategoriesParents", DisableSyncStructure = true)]
public class CategoriesTopNameOnly:DataTableBase
{
    [FreeSql.DataAnnotations.Column(IsIdentity = true)]
    [BootstrapBlazor.Components.AutoGenerateColumn(Ignore = true)]
    [Newtonsoft.Json.JsonProperty]
    public int CategoryParentID
    {
        get => _CategoryParentID;
        set
        {
            if (_CategoryParentID == value) return;
            _CategoryParentID = value;
            OnPropertyChanged();
        }
    }
    int _CategoryParentID;
    /// <summary>
    /// 父类名称
    /// </summary>
    [FreeSql.DataAnnotations.Column(StringLength = 50)]
    [DisplayName("顶级分类")]
    [BootstrapBlazor.Components.AutoGenerateColumn(Order = 1)]
    [Newtonsoft.Json.JsonProperty]
    public string? CategoryParentName
    {
        get => _CategoryParentName;
        set
        {
            if (String.Equals(_CategoryParentName, value, StringComparison.Ordinal)) return;
            _CategoryParentName = value;
            OnPropertyChanged();
        }
    }
    string? _CategoryParentName;


    [FreeSql.DataAnnotations.Navigate(nameof(CategoryParentID))]
    [BootstrapBlazor.Components.AutoGenerateColumn(Ignore = true)]
    [Newtonsoft.Json.JsonProperty]
    public virtual List<CategoriesLite>? Categories
    {
        get => _Categories;
        set
        {
            // Equals on a list compares references, so assigning a new list with the same items
            // still notifies, while adding to the current list does not.
            if (Equals(_Categories, value)) return;
            _Categories = value;
            OnPropertyChanged();
        }
    }
    List<CategoriesLite>? _Categories;

    [Newtonsoft.Json.JsonProperty]
    [DisplayName("隐藏")]
    public bool Hide
    {
        get => _Hide;
        set
        {
            if (_Hide == value) return;
            _Hide = value;
            OnPropertyChanged();
        }
    }
    bool _Hide = false;
}
