''' <summary>
''' Translates the captions of a form's controls using pipe-delimited tables, where each entry in
''' names holds a Chinese caption followed by its English and Spanish forms. MethodTransTitle first
''' saves the chosen language index to the application settings, then rewrites each direct child
''' control whose Text equals an entry's first field.
''' </summary>
Public Class ClassMutilLanguage
    Private names1() As String = {
        "OrderID|流水号",
        "OrderDate|日期",
        "CompanyName|客户",
        "FacturaID|Factura",
        "AlbaranID|Albaran",
        "SubTotal|合计",
        "QuantityTotal|商品数量",
        "Remark|备注",
        "Receivd|已付款",
        "Cash|现金",
        "VISA|VISA",
        "PayOthers|其他",
        "Profits|利润",
        "CustomerID|客户号",
        "Bank|银行",
        "PayOthersCount|代金券数量",
        "Status|状态",
        "RequiredDate|日期 ",
        "PayMode|付款方式",
        "Discount|折扣",
        "Order Record|单据数量",
        "TaxNumber|税号",
        "PriceBase|不含税",
        "TaxC|税",
        "AttachTax|附加税",
        "TaxInclude|含税",
        "ProductName|商品",
        "Bultos2nd|箱数",
        "StockAvailable|可用",
        "Bultos|包数",
        "Quantity|数量",
        "UnitsInStock|库存",
        "BarCode|条码",
        "参考号|参考号",
        "总数量|总数量",
        "Phone|电话",
        "UserName|用户名",
        "Password|密码",
        "admin|管理员",
        "usertype|类型",
        "dbname|数据库",
        "dbpassword|密码",
        "dbddns|DDNS",
        "dnservername|服务器",
        "dbport|端口",
        "token|登录令牌",
        "ShipName|运输公司",
        "ShipSN|运输单号",
        "PacketStatus|包裹状态",
        "Weight|重量",
        "Dimensions|体积",
        "Freight|运费",
        "Insurance|保险",
        "Insurance|保险",
        "Cost|打包费用",
        "Cost1|打包费用1",
        "Cost2|打包费用2",
        "Cost3|打包费用3",
        "AttCost|附加费用",
        "AttCost1|附加费用1",
        "AttCost2|附加费用2",
        "AttCost3|附加费用3",
        "Desk|餐桌|Mesa"
    }
    ''' <summary>
    ''' Field 0 is the caption to match; the lang argument selects field 1 for English or field 2
    ''' for Spanish.
    ''' </summary>
    Private names() As String = {
        "餐桌|Desk|Mesa",
        "点餐|Order|Orden",
        "菜单|Menu|Menu",
        "订单|OrderList|Lista de orden",
        "会员|Member|Clientes",
        "报表|Report|Informe",
        "打印|Print|Implimir",
        "设置|Config|Ajuste",
        "打印厨单|KichinTicket|CocinaTicket",
        "清空|Clean|Borrado",
        "销单|CancelDesk|Cancelar Mesa",
        "厨单|Kichin|Cocina",
        "吧单|Bar|Bar"
        }

    Public Function MethodTransTitle(Form1 As Control, lang As String) As Control
        ' Saved before any control is examined, so the setting persists even when no caption
        ' matches.
        My.Settings.Language = lang
        My.Settings.Save()
        ' Only the immediate Controls collection is scanned; controls nested inside containers
        ' keep their text.
        For Each c As Control In Form1.Controls
            For Each n As String In names
                Try
                    Dim sp() As String = n.Split("|"c)
                    ' Example: a button reading 点餐 with lang "1" becomes Order. A non-numeric or
                    ' too-large lang throws here, and the empty Catch leaves the caption
                    ' unchanged.
                    If c.Text = sp(0) Then c.Text = sp(CInt(lang))
                Catch ex As Exception
                End Try
            Next
        Next
        Return Form1
    End Function
End Class
