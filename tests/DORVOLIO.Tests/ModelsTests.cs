using DORVOLIO;
using DORVOLIO.EnumsRes;
using DORVOLIO.Models.Restaurant;
using Xunit;

namespace DORVOLIO.Tests
{
    public class ModelsTests
    {
        [Fact]
        public void OrderLineTotalsSplitTheTaxIncludedPriceAfterTheDiscount()
        {
            var line = new ResOrderDetails { Quantity = 2, UnitPrice = 11m, Discount = 50, Tax = 0.1f };
            Assert.Equal(11m, line.Total);
            Assert.Equal(10m, decimal.Round(line.BaseTotal, 4));
            Assert.Equal(1m, decimal.Round(line.TaxTotal, 4));
        }

        [Fact]
        public void OrderLineWithoutQuantityDiscountOrTaxCountsAsZeroDiscountAndNoTax()
        {
            var line = new ResOrderDetails { UnitPrice = 5m };
            Assert.Equal(0m, line.Total);
            line.Quantity = 3;
            Assert.Equal(15m, line.Total);
            Assert.Equal(15m, line.BaseTotal);
        }

        [Fact]
        public void PrintTitleComesFromTheDescriptionAndAnEnumWithoutOneThrows()
        {
            Assert.Equal("发票", EnumsTools.DescriptionAttr(PrintType.发票打印));
            Assert.ThrowsAny<System.Exception>(() => EnumsTools.DescriptionAttr(OrderStatus.服务中));
        }

        [Fact]
        public void LineActionTextParsesToItsPrintTypeWhateverItsCase()
        {
            Assert.Equal(PrintType.Reprint, EnumsTools.ToPrintTypeEnum("reprint"));
            Assert.Equal(PrintType.厨房菜单, EnumsTools.ToPrintTypeEnum("厨房菜单"));
            Assert.ThrowsAny<System.Exception>(() => EnumsTools.ToPrintTypeEnum("nothing"));
        }
    }
}
