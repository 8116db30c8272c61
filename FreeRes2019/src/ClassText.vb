''' <summary>
''' Holds a shared table of column captions in which each entry is a field name and its display text
''' joined by a pipe, e.g. "SubTotal|合计"; splitting an entry on "|" yields the pair.
''' </summary>
Public Class ClassText
    ''' <summary>
    ''' Several names share one caption, such as EmployeeID, Employee and UserID; the "Order Record"
    ''' key contains a space, and the RequiredDate caption ends with a trailing space.
    ''' </summary>
    Public Shared names() As String = {
        "OrderID|流水号", "OrderDate|日期", "CompanyName|客户", "SupplierName|供应商",
        "FacturaID|发票", "AlbaranID|订单", "SubTotal|合计", "QuantityTotal|商品数量", "Remark|备注", "Receivd|已付款", "Cash|现金", "VISA|VISA", "PayOthers|其他", "Profits|利润", "CustomerID|客户号", "Bank|银行", "PayOthersCount|代金券数量",
        "Status|状态", "RequiredDate|日期 ", "PayMode|付款方式", "Discount|折扣", "Order Record|单据数量",
        "TaxNumber|税号", "PriceBase|不含税", "TaxC|税", "AttachTax|附加税", "TaxInclude|含税",
        "ProductName|商品", "Bultos2nd|箱数", "StockAvailable|可用", "Bultos|包数", "Quantity|数量", "UnitsInStock|库存", "UserCode|编号", "BarCode|条码", "UnitPrice|售价", "Gana|利润", "UnitPricePuchase|进价", "Total|合计",
        "参考号|参考号", "总数量|总数量", "Phone|电话", "UserName|用户名", "Password|密码", "admin|管理员", "usertype|类型",
        "dbname|数据库", "dbpassword|密码", "dbddns|DDNS", "dnservername|服务器", "dbport|端口", "token|登录令牌",
        "ShipName|运输公司", "ShipSN|运输单号", "PacketStatus|包裹状态", "Weight|重量", "Dimensions|体积", "Freight|运费", "Insurance|保险",
        "Cost|打包费用", "Cost1|打包费用1", "Cost2|打包费用2", "Cost3|打包费用3",
        "AttCost|附加费用", "AttCost1|附加费用1", "AttCost2|附加费用2", "AttCost3|附加费用3",
        "ColumnPOK|对货", "QuantityOrg|原数量",
        "Value|费用", "project|项目", "EmployeeID|销售员", "Employee|销售员", "UserID|销售员", "mounth|月份",
        "UKEY|参考号",
        "StorageLocation|库位", "StockName|库位",
        "Vouchers|饭票", "Body|人数", "Address|地址", "PostalCode|邮编", "City|城市", "TicketCount|单据"
    }

End Class
