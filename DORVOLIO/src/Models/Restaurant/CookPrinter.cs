namespace DORVOLIO.Models.Restaurant
{
	/// <summary>
	/// 打印厨单的打印机
	/// </summary>
	public enum CookPrinter
	{
		/// <summary>
		/// 无 is 0, the default value of this enum, so an unset field means no kitchen printer.
		/// </summary>
		无,
		厨单,
		厨单I,
		厨单II,
	}

}
