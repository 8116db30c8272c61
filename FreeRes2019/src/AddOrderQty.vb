''' <summary>
''' Plain data holder for a quantity change on an order line, including the original quantity.
''' </summary>
Public Class AddOrderQty
    Public Property SQL_UserCode As String
    Public Property SQL_OrderID As Integer
    Public Property SQL_Quantity As Integer
    Public Property SQL_QuantityOrg As Integer
    Public Property UcOrderCtrlID As Integer
End Class
