using System.Collections.Generic;
using DORVOLIO.Models.Dto;
using DORVOLIO.Models.Entity;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;

namespace DORVOLIO.Models.Restaurant;

/// <summary>A dish: a product of the Products table with its category.</summary>
[Table(Name = "Products", DisableSyncStructure = true)]
public class ResProducts : Products
{
    [Navigate(nameof(CategoryID))]
    public ResCategories resCategories { get => _resCategories; set => SetProperty(ref _resCategories, value); }
    private ResCategories _resCategories;

    [Column(IsIgnore = true)]
    public string Name => ProductName;

    [Column(IsIgnore = true)]
    public string CategoryName => resCategories?.CategoryName;
}

/// <summary>The few Products columns that an order line needs.</summary>
[Table(Name = "Products", DisableSyncStructure = true)]
[JsonObject(MemberSerialization.OptIn)]
public class ResProductsLite : DataTableBase
{
    [JsonProperty, Column(IsPrimary = true, IsIdentity = true)]
    public int ProductID { get => productID; set => SetProperty(ref productID, value); }

    [JsonProperty]
    public int? CategoryID { get => categoryID; set => SetProperty(ref categoryID, value); }

    [JsonProperty]
    public int? SupplierID { get => supplierID; set => SetProperty(ref supplierID, value); }

    /// <summary>The print channel of the dish, stored as its number.</summary>
    [JsonProperty, Column(MapType = typeof(int))]
    public PrintChannel? Option2 { get => option2; set => SetProperty(ref option2, value); }

    int productID;
    int? categoryID, supplierID;
    PrintChannel? option2;
}

/// <summary>A product's photo: Picture is the MD5 text of Image.</summary>
[Table(Name = "Products", DisableSyncStructure = true)]
public class ResProductsImage : DataTableBase
{
    [Column(IsPrimary = true, IsIdentity = true)]
    public int ProductID { get => productID; set => SetProperty(ref productID, value); }

    [Column(StringLength = 128)]
    public string UserCode { get => userCode; set => SetProperty(ref userCode, value); }

    [Column(StringLength = -1)]
    public string Picture { get => picture; set => SetProperty(ref picture, value); }

    public byte[] Image { get => image; set => SetProperty(ref image, value); }

    int productID;
    string userCode, picture;
    byte[] image;
}

/// <summary>A category with its dishes.</summary>
[Table(Name = "Categories", DisableSyncStructure = true)]
public class ResCategories : CategoriesRes
{
    public bool? Visible { get => visible; set => SetProperty(ref visible, value); }

    [Navigate(nameof(ResProducts.CategoryID))]
    public List<ResProducts> Products { get => products; set => SetProperty(ref products, value); }

    [Column(IsIgnore = true)]
    public ResCategories ParentCategory { get => parentCategory; set => SetProperty(ref parentCategory, value); }

    [Column(IsIgnore = true)]
    public List<ResCategories> Childs { get => childs; set => SetProperty(ref childs, value); }

    [Column(IsIgnore = true)]
    public string path { get => _path; set => SetProperty(ref _path, value); }

    bool? visible;
    List<ResProducts> products;
    ResCategories parentCategory;
    List<ResCategories> childs;
    string _path;
}

/// <summary>One label to print for an order line.</summary>
public class LabelPrintDto
{
    public string UserCode { get; set; }
    public string ProductName { get; set; }
    public decimal? Quantity { get; set; }
    public string Remark { get; set; }
}

/// <summary>Names the key under which a setting is saved.</summary>
[System.AttributeUsage(System.AttributeTargets.Property)]
public class SaveAttribute : System.Attribute
{
    public SaveAttribute(string name) { Name = name; }
    public string Name { get; }
}

/// <summary>A category button of the order page, with how many of its dishes the open order holds.</summary>
[Table(Name = "Categories", DisableSyncStructure = true)]
public class ResCategoriesOrders : ResCategories
{
    [Column(IsIgnore = true)]
    public int? Quantity { get => quantity; set => SetProperty(ref quantity, value); }
    int? quantity;
}
