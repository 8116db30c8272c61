/*
 * Maps the Categories table using only the members inherited from CategoriesBase.
 */
namespace DORVOLIO.Models.Dto
{
    [FreeSql.DataAnnotations.Table(Name = "Categories", DisableSyncStructure = true)]
    public class CategoriesLite2 : CategoriesBase
    {
    }
}
