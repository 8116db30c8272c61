namespace DORVOLIO.Models.Dto
{
    /// <summary>
    /// ProductDto
    /// </summary>
    public class ProductsReplace
    {
        #region 属性

		/// <summary>
		/// 产品编号
		/// </summary>
		public int ProductID { get; set; }

		#endregion 属性
	}
}
