/*
 * Declares two bindable row types for BootstrapBlazor generated grids and forms. ResOrdersMenu is
 * a product with ID, code, two names, two unit prices, category, color, picture and print group.
 * ResOrdersDto is a line with code, name, quantity, unit price, a print quantity, remarks and an
 * action text. Both use the same setter pattern: an ordinal or value equality check returns early,
 * and otherwise the field is stored and a change notification raised. FreeSql attributes set
 * storage types and which members are not persisted, and both classes compute PhotoUrl from
 * UserCode instead of storing it.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;

namespace DORVOLIO.Models.Dto;
public class ResOrdersMenu : DataTableBase
{

    /// <summary>
    /// Identity column that FreeSql places first (Position 0) in the table structure it generates;
    /// the database assigns the value on insert.
    /// </summary>
    [FreeSql.DataAnnotations.Column(IsIdentity = true, Position = 0)]
    [DisplayName("ID")]
    [Newtonsoft.Json.JsonProperty]
    public int ProductID
    {
        get => _ProductID;
        set
        {
            if (_ProductID == value) return;
            _ProductID = value;
            OnPropertyChanged();
        }
    }
    int _ProductID;

    [FreeSql.DataAnnotations.Column(StringLength = 128)]
    [DisplayName("编号")]
    [Newtonsoft.Json.JsonProperty]
    public string? UserCode
    {
        get => _UserCode;
        set
        {
            if (string.Equals(_UserCode, value, StringComparison.Ordinal)) return;
            _UserCode = value;
            // PhotoUrl is computed from UserCode, so a code change is announced for PhotoUrl as
            // well; without this a bound image would keep the old path.
            OnPropertyChanged("PhotoUrl");
            OnPropertyChanged();
        }
    }
    string? _UserCode;



    [FreeSql.DataAnnotations.Column(StringLength = 128)]
    [DisplayName("菜品")]
    [Newtonsoft.Json.JsonProperty]
    public string? ProductName
    {
        get => _ProductName;
        set
        {
            if (string.Equals(_ProductName, value, StringComparison.Ordinal)) return;
            _ProductName = value;
            OnPropertyChanged();
        }
    }
    string? _ProductName;


    /// <summary>
    /// Stored with two decimals but displayed with N0, so a fractional quantity such as 1.25
    /// appears as 1 in the grid.
    /// </summary>
    [FreeSql.DataAnnotations.Column(DbType = "numeric(18,2)")]
    [DisplayName("数量")]
    [BootstrapBlazor.Components.AutoGenerateColumn(FormatString = "N0", Align = BootstrapBlazor.Components.Alignment.Center)]
    [Newtonsoft.Json.JsonProperty]
    public decimal? Quantity
    {
        get => _Quantity;
        set
        {
            if (_Quantity == value) return;
            _Quantity = value;
            OnPropertyChanged();
        }
    }
    decimal? _Quantity;

    /// <summary>
    /// Four decimal places are kept in the database while the grid shows two, so 12.3456 is stored
    /// as is and displayed as 12.35.
    /// </summary>
    [FreeSql.DataAnnotations.Column(DbType = "decimal(19,4)")]
    [DisplayName("单价")]
    [BootstrapBlazor.Components.AutoGenerateColumn(FormatString = "N2", Align = BootstrapBlazor.Components.Alignment.Right)]
    [Newtonsoft.Json.JsonProperty]
    public decimal UnitPrice
    {
        get => _UnitPrice;
        set
        {
            if (_UnitPrice == value) return;
            _UnitPrice = value;
            OnPropertyChanged();
        }
    }
    decimal _UnitPrice;

    /// <summary>
    /// Second price with the same storage and display rules as UnitPrice; nothing in this class
    /// relates the two values.
    /// </summary>
    [FreeSql.DataAnnotations.Column(DbType = "decimal(19,4)")]
    [DisplayName("单价2")]
    [Newtonsoft.Json.JsonProperty]
    [BootstrapBlazor.Components.AutoGenerateColumn(FormatString = "N2", Align = BootstrapBlazor.Components.Alignment.Right)]
    public decimal UnitPrice2
    {
        get => _UnitPrice2;
        set
        {
            if (_UnitPrice2 == value) return;
            _UnitPrice2 = value;
            OnPropertyChanged();
        }
    }
    decimal _UnitPrice2;


    /// <summary>
    /// Generated forms edit this through a select filled by the lookup service registered under the
    /// given key, with a search box. The field starts at 0 rather than null, so a new row carries
    /// category 0 until one is chosen.
    /// </summary>
    [Newtonsoft.Json.JsonProperty]
    [BootstrapBlazor.Components.AutoGenerateColumn(LookupServiceKey = "类别列表", ShowSearchWhenSelect = true)]
    public int? CategoryID
    {
        get => _CategoryID;
        set
        {
            if (_CategoryID == value) return;
            _CategoryID = value;
            OnPropertyChanged();
        }
    }
    int? _CategoryID = 0;



    [FreeSql.DataAnnotations.Column(StringLength = 128)]
    [DisplayName("颜色")]
    [Newtonsoft.Json.JsonProperty]
    public string? Color
    {
        get => _Color;
        set
        {
            if (string.Equals(_Color, value, StringComparison.Ordinal)) return;
            _Color = value;
            OnPropertyChanged();
        }
    }
    string? _Color;


    [DisplayName("名称2")]
    [Newtonsoft.Json.JsonProperty]
    public string? ProductName2
    {
        get => _ProductName2;
        set
        {
            if (string.Equals(_ProductName2, value, StringComparison.Ordinal)) return;
            _ProductName2 = value;
            OnPropertyChanged();
        }
    }
    string? _ProductName2;
    /// <summary>
    /// StringLength -1 lets FreeSql map the picture to an unlimited-length text column.
    /// </summary>
    [FreeSql.DataAnnotations.Column(StringLength = -1)]
    [Newtonsoft.Json.JsonProperty]
    public string? Picture
    {
        get => _Picture;
        set
        {
            if (string.Equals(_Picture, value, StringComparison.Ordinal)) return;
            _Picture = value;
            OnPropertyChanged();
        }
    }
    string? _Picture;


    /// <summary>
    /// Not a database column (IsIgnore) and read-only in generated add and edit forms.
    /// </summary>
    [FreeSql.DataAnnotations.Column(IsIgnore = true)]
    [DisplayName("图片")]
    [Newtonsoft.Json.JsonProperty]
    [BootstrapBlazor.Components.AutoGenerateColumn(IsReadonlyWhenAdd = true, IsReadonlyWhenEdit = true, Order = 2)]
    public string? PhotoUrl
    {
        // Built on every read: UserCode "A01" gives "Product/A01.jpg", and a null UserCode gives
        // "Product/.jpg" because string concatenation treats null as empty.
        get => "Product/" + this.UserCode + ".jpg";

        set
        {
            // There is no backing field, so assigning never changes the value. A differing value
            // only raises a notification, after which the getter still returns the path derived
            // from UserCode.
            if (string.Equals(this.PhotoUrl, value, StringComparison.Ordinal)) return;
            OnPropertyChanged();
        }
    }



    /// <summary>
    /// Unlike its neighbours it carries no JsonProperty and no FreeSql attribute, so FreeSql maps
    /// it to a column by its property name.
    /// </summary>
    [DisplayName("打印分组")]

    public int? PrintGroup
    {
        get => _PrintGroup;
        set
        {
            if (_PrintGroup == value) return;
            _PrintGroup = value;
            OnPropertyChanged();
        }
    }
    int? _PrintGroup;





    [DisplayName("类别")]
    [Newtonsoft.Json.JsonProperty]
    public string? CategoryName
    {
        get => _CategoryName;
        set
        {
            if (string.Equals(_CategoryName, value, StringComparison.Ordinal)) return;
            _CategoryName = value;
            OnPropertyChanged();
        }
    }
    string? _CategoryName;

    [DisplayName("备注")]
    [Newtonsoft.Json.JsonProperty]
    public string? Remark
    {
        get => _Remark;
        set
        {
            if (string.Equals(_Remark, value, StringComparison.Ordinal)) return;
            _Remark = value;
            OnPropertyChanged();
        }
    }
    string? _Remark;
    /// <summary>
    /// 商品备注
    /// </summary>
    [DisplayName("商品备注")]
    [Newtonsoft.Json.JsonProperty]
    public string? PRemark
    {
        get => _PRemark;
        set
        {
            if (string.Equals(_PRemark, value, StringComparison.Ordinal)) return;
            _PRemark = value;
            OnPropertyChanged();
        }
    }
    string? _PRemark;

}



/// <summary>
/// Unlike ResOrdersMenu it has no ProductID or category, but it adds PrnQty, RemarkCache and
/// Action. Its UserCode, PhotoUrl and setter logic repeat those of ResOrdersMenu.
/// </summary>
public class ResOrdersDto : DataTableBase
{

    [FreeSql.DataAnnotations.Column(StringLength = 128)]
    [DisplayName("编号")]
    [Newtonsoft.Json.JsonProperty]
    public string? UserCode
    {
        get => _UserCode;
        set
        {
            if (string.Equals(_UserCode, value, StringComparison.Ordinal)) return;
            _UserCode = value;
            // PhotoUrl depends on UserCode here too, so it must be announced again whenever the
            // code changes.
            OnPropertyChanged("PhotoUrl");
            OnPropertyChanged();
        }
    }
    string? _UserCode;



    [FreeSql.DataAnnotations.Column(StringLength = 128)]
    [DisplayName("菜品")]
    [BootstrapBlazor.Components.AutoGenerateColumn(TextWrap = true)]
    [Newtonsoft.Json.JsonProperty]
    public string? ProductName
    {
        get => _ProductName;
        set
        {
            if (string.Equals(_ProductName, value, StringComparison.Ordinal)) return;
            _ProductName = value;
            OnPropertyChanged();
        }
    }
    string? _ProductName;


    /// <summary>
    /// Same split between storage and display as ResOrdersMenu.Quantity.
    /// </summary>
    [FreeSql.DataAnnotations.Column(DbType = "numeric(18,2)")]
    [DisplayName("数量")]
    [BootstrapBlazor.Components.AutoGenerateColumn(FormatString = "N0", Align = BootstrapBlazor.Components.Alignment.Center)]
    [Newtonsoft.Json.JsonProperty]
    public decimal? Quantity
    {
        get => _Quantity;
        set
        {
            if (_Quantity == value) return;
            _Quantity = value;
            OnPropertyChanged();
        }
    }
    decimal? _Quantity;
    [FreeSql.DataAnnotations.Column(DbType = "decimal(19,4)")]
    [DisplayName("单价")]
    [BootstrapBlazor.Components.AutoGenerateColumn(FormatString = "N2", Align = BootstrapBlazor.Components.Alignment.Right)]
    [Newtonsoft.Json.JsonProperty]
    public decimal UnitPrice
    {
        get => _UnitPrice;
        set
        {
            if (_UnitPrice == value) return;
            _UnitPrice = value;
            OnPropertyChanged();
        }
    }
    decimal _UnitPrice;


    /// <summary>
    /// 打印数量
    /// </summary>
    [FreeSql.DataAnnotations.Column(DbType = "numeric(18,2)")]
    [DisplayName("厨单数量")]
    [BootstrapBlazor.Components.AutoGenerateColumn(Visible = false)]
    [Newtonsoft.Json.JsonProperty]

    public decimal? PrnQty
    {
        get => _PrnQty;
        set
        {
            if (_PrnQty == value) return;
            _PrnQty = value;
            OnPropertyChanged();
        }
    }
    /// <summary>
    /// Backing value for PrnQty, stored with two decimals and hidden from the generated grid by
    /// Visible = false. It is held apart from Quantity, and nothing here keeps the two in step.
    /// </summary>
    decimal? _PrnQty;


    [FreeSql.DataAnnotations.Column(StringLength = 300)]
    [DisplayName("备注")]
    [Newtonsoft.Json.JsonProperty]
    public string? Remark
    {
        get => _Remark;
        set
        {
            if (string.Equals(_Remark, value, StringComparison.Ordinal)) return;
            _Remark = value;
            OnPropertyChanged();
        }
    }
    string? _Remark;

    /// <summary>
    /// RemarkCache is never stored (IsIgnore) but is still serialized to JSON, so it travels with
    /// the object without reaching the database.
    /// </summary>
    [FreeSql.DataAnnotations.Column(IsIgnore = true)]

    [Newtonsoft.Json.JsonProperty]
    public string? RemarkCache
    {
        get => _RemarkCache;
        set
        {
            if (string.Equals(_RemarkCache, value, StringComparison.Ordinal)) return;
            _RemarkCache = value;
            OnPropertyChanged();
        }
    }
    string? _RemarkCache;
    /// <summary>
    /// 商品备注
    /// </summary>
    [DisplayName("商品备注")]
    [Newtonsoft.Json.JsonProperty]
    public string? PRemark
    {
        get => _PRemark;
        set
        {
            if (string.Equals(_PRemark, value, StringComparison.Ordinal)) return;
            _PRemark = value;
            OnPropertyChanged();
        }
    }
    string? _PRemark;

    /// <summary>
    /// Action is persisted up to 300 characters and kept out of the generated grid.
    /// </summary>
    [FreeSql.DataAnnotations.Column(StringLength = 300)]
    [BootstrapBlazor.Components.AutoGenerateColumn(Visible = false)]
    [Newtonsoft.Json.JsonProperty]
    public string? Action
    {
        get => _Action;
        set
        {
            if (string.Equals(_Action, value, StringComparison.Ordinal)) return;
            _Action = value;
            OnPropertyChanged();
        }
    }
    string? _Action;

    [DisplayName("打印分组")]

    public int? PrintGroup
    {
        get => _PrintGroup;
        set
        {
            if (_PrintGroup == value) return;
            _PrintGroup = value;
            OnPropertyChanged();
        }
    }
    int? _PrintGroup;

    [FreeSql.DataAnnotations.Column(IsIgnore = true)]
    [DisplayName("图片")]
    [Newtonsoft.Json.JsonProperty]
    [BootstrapBlazor.Components.AutoGenerateColumn(IsReadonlyWhenAdd = true, IsReadonlyWhenEdit = true, Order = 2)]
    public string? PhotoUrl
    {
        // Same derivation as ResOrdersMenu.PhotoUrl; the setter likewise stores nothing and only
        // notifies.
        get => "Product/" + this.UserCode + ".jpg";
        set
        {
            if (string.Equals(this.PhotoUrl, value, StringComparison.Ordinal)) return;
            OnPropertyChanged();
        }
    }

    /// <summary>
    /// Here Picture is not mapped to a column, whereas ResOrdersMenu stores it as unlimited text;
    /// on this type it lives only in memory and in JSON.
    /// </summary>
    [FreeSql.DataAnnotations.Column(IsIgnore = true)]
    [Newtonsoft.Json.JsonProperty]
    public string? Picture
    {
        get => _Picture;
        set
        {
            if (string.Equals(_Picture, value, StringComparison.Ordinal)) return;
            _Picture = value;
            OnPropertyChanged();
        }
    }
    string? _Picture;
}
