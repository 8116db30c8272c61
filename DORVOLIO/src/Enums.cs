namespace DORVOLIO.Enums
{
    /// <summary>The kind of control that edits an option (设置类).</summary>
    public enum 控件
    {
    }

    /// <summary>Where an option (设置类) is shown.</summary>
    public enum 平台
    {
    }

    /// <summary>State of a product (Products.MarketingNO, stored as its number).</summary>
    public enum 商品状态
    {
        正常 = 0,
    }

    /// <summary>What a product date is (ProductsDates.Type).</summary>
    public enum 商品日期类型
    {
        过期日 = 0,
    }

    /// <summary>Function code of a supplier (stored as its number).</summary>
    public enum suptype功能代码
    {
        启用件 = 0,
    }

    /// <summary>What a menu entry opens.</summary>
    public enum 菜单类型
    {
        Form = 0,
    }
}

namespace DORVOLIO.Models.Dto
{
    /// <summary>Rights of a user (Config) on the record books, stored as numbers; 0 is no right.</summary>
    public static class Enums
    {
        public enum EnumsProductionRecord
        {
            无授权 = 0,
        }

        public enum EnumsFeePaymentRecord
        {
            无授权 = 0,
        }

        public enum EnumsSalesRecord
        {
            无授权 = 0,
        }
    }
}
