/*
 * Maps one row of the existing Categories table for FreeSql and exposes it to Newtonsoft JSON,
 * where opt-in serialization writes only members marked [JsonProperty]. Every setter compares the
 * new value with the stored one, using ordinal comparison for strings, and raises
 * OnPropertyChanged only on a real change. PhotoUrl is not stored but rebuilt from CategoryName on
 * each read, so changing CategoryName also announces a PhotoUrl change.
 */
using DORVOLIO.Models.Dto;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;

[JsonObject(MemberSerialization.OptIn)]
[Index("uk_CategoryName", "CategoryName", true)]
[Table(Name = "Categories", DisableSyncStructure = true)]
public class CategoriesBase : DataTableBase
{
    private int _CategoryID;
    private string? _CategoryName;
    private string? _CategoryName2;
    /// <summary>
    /// Description is mapped with StringLength -1, which FreeSql treats as an unbounded text column
    /// instead of a 200-character one.
    /// </summary>
    private string? _Description;
    private string? _Reserve_function = null;
    private string? _type1;

    [JsonProperty, Column(IsIdentity = true), DisplayName("ID")]
    public int CategoryID
    {
        get => _CategoryID;
        set
        {
            if (_CategoryID != value)
            {
                _CategoryID = value;
                this.OnPropertyChanged();
            }
        }
    }

    [JsonProperty, Column(IsIgnore = true), DisplayName("图片")]
    public string? PhotoUrl
    {
        // Built on every read: a name of "Tea/Coffee" gives "Category/Tea-Coffee.jpg", since
        // slashes become dashes; a null name gives "Category/.jpg" because concatenating null
        // yields an empty string.
        get => "Category/" + CategoryName?.Replace("/", "-") + ".jpg";
        set
        {
            // Nothing is stored; a differing value only raises a change notification and is then
            // discarded, since the getter always recomputes the path from CategoryName.
            if (!String.Equals(this.PhotoUrl, value, StringComparison.Ordinal))
            {
                this.OnPropertyChanged();
            }
        }
    }

    /// <summary>
    /// 商品类别
    /// </summary>
    /// <returns>名称</returns>
    [Required(ErrorMessage = "{0}不能为空")]
    [JsonProperty, Column(StringLength = 200), DisplayName("类别")]
    public string? CategoryName
    {
        get => _CategoryName;
        set
        {
            if (!String.Equals(_CategoryName, value, StringComparison.Ordinal))
            {
                _CategoryName = value;
                // PhotoUrl depends on this name, so its listeners are told as well; without this
                // call a bound image path would stay stale.
                this.OnPropertyChanged("PhotoUrl");
                this.OnPropertyChanged();
            }
        }
    }

    /// <summary>
    /// 顶层分类
    /// </summary>
    /// <returns></returns>
    [JsonProperty, Column(StringLength = 200), DisplayName("顶级分类")]
    public string? CategoryName2
    {
        get => _CategoryName2;
        set
        {
            if (!String.Equals(_CategoryName2, value, StringComparison.Ordinal))
            {
                _CategoryName2 = value;
                this.OnPropertyChanged();
            }
        }
    }

    /// <summary>
    /// 描述
    /// </summary>
    /// <returns></returns>
    [JsonProperty, Column(StringLength = -1), DisplayName("描述")]
    public string? Description
    {
        get => _Description;
        set
        {
            if (!String.Equals(_Description, value, StringComparison.Ordinal))
            {
                _Description = value;
                this.OnPropertyChanged();
            }
        }
    }

    [JsonProperty, Column(StringLength = 200), DisplayName("预留功能")]
    public string? Reserve_function
    {
        get => _Reserve_function;
        set
        {
            if (!String.Equals(_Reserve_function, value, StringComparison.Ordinal))
            {
                _Reserve_function = value;
                this.OnPropertyChanged();
            }
        }
    }
    [JsonProperty, Column(StringLength = -2), DisplayName("排序")]
    public string? type1
    {
        get => _type1;
        set
        {
            if (!String.Equals(_type1, value, StringComparison.Ordinal))
            {
                _type1 = value;
                this.OnPropertyChanged();
            }
        }
    }
}
