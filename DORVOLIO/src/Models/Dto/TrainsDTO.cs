/*
 * Groups category records under a named parent: each group holds a name and a list of categories
 * carrying an id, name and image.
 */
using System;
using System.Collections.Generic;

namespace DORVOLIO.Models.Dto
{
    #region 分类

    public class CategoriesTreeDto
    {
        public string CategoryName2 { get; set; }
        public List<CategoriesDto> Childs { get; set; }
    }
    public class CategoriesDto
    {
        public Int32 CategoryID { get; set; }
        public String CategoryName { get; set; }
        public String Image { get; set; }
    }
    #endregion

}
