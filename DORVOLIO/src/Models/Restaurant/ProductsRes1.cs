/*
 * Maps the existing Products table with schema sync turned off, and adds a navigation to
 * ResOrderDetails rows whose ProductID matches this product.
 */
using System.Collections.Generic;
using DORVOLIO.Models.Entity;
using FreeSql.DataAnnotations;
using Newtonsoft.Json;

namespace DORVOLIO.Models.Restaurant;
[Table(Name = "Products", DisableSyncStructure = true)]
public class ProductsRes1:Products
{
    [Navigate("ProductID")]
    public virtual List<ResOrderDetails> OrderDetailss
    {
        set => SetProperty(ref _OrderDetailss, value);
        get => _OrderDetailss;
    }

    private List<ResOrderDetails> _OrderDetailss;
}
