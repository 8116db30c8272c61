' Shows a waiter's orders that still have pending actions as clickable tiles, and clears those
' actions when a tile is clicked. On load, a worker thread marshals the setup of flpOrderDetalis
' back onto the UI thread, and a timer keeps refreshing that panel. 显示传菜订单 saves the user code in
' SQL_UserCode. The click handler relies on that field, so clicks do nothing until a non-empty
' code has been shown.
Imports DORVOLIO

Public Class FormMonitor2
    ''' <summary>
    ''' Set when the form instance is created, so the log in init2 reports milliseconds since
    ''' construction, not since Load.
    ''' </summary>
    Private starttime As DateTime = Now
    Private SQL_UserCode As String = ""
    Private Sub FormMonitor2_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim mythread As New Threading.Thread(New Threading.ThreadStart(AddressOf init1))
        mythread.Start()
    End Sub

    Private Delegate Sub initDelegate()
    Sub init1()
        ' init2 works on controls, so it must run on the UI thread; the worker thread only defers
        ' it past Load.
        Me.Invoke(New initDelegate(AddressOf init2))
    End Sub

    Sub init2()

        initOrderDetalisMonitor2(flpOrderDetalis)

        log("初始化线程2完成-flpOrderDetalis", (Now - starttime).TotalMilliseconds.ToString)
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        refreshOrderDetalisMonitor2(flpOrderDetalis, "")

    End Sub

    Public Sub 显示传菜订单(strBtnTag As String())
        '[0]:date   [1]:dtlBH  [2]:empcode

        Dim i As Integer = 0
        ' Kept in a field so BtnMonitor2DoneClick updates rows for the same user that was
        ' displayed.
        SQL_UserCode = strBtnTag(2)
        ' Index 1 only seeds the tile names; for example, "5" gives UcOrderDetails5,
        ' UcOrderDetails6 and so on.
        i = strBtnTag(1).ToInt
        With flpDesk
            ' The Try below catches its own errors, so the matching ResumeLayout still runs when
            ' the query fails.
            .SuspendLayout()
            .Controls.Clear()
            '
            Dim strSQL As String = "SELECT   [Order Details].OrderID, SUM([Order Details].Quantity) AS Quantity, [Order Details].ProductName, [Order Details].Remark, " & vbCrLf &
                "                [Order Details].Action, [Order Details].UnitPrice, Customers.CompanyName" & vbCrLf &
                "FROM      [Order Details] INNER JOIN" & vbCrLf &
                "                Orders ON [Order Details].OrderID = Orders.OrderID INNER JOIN" & vbCrLf &
                "                Customers ON Orders.CustomerID = Customers.CustomerID" & vbCrLf &
                "WHERE   ([Order Details].UserCode = @UserCode) AND (Orders.Status = N'服务中') AND (DATALENGTH([Order Details].Action) > 0)" & vbCrLf &
                "GROUP BY [Order Details].ProductName, [Order Details].Remark, [Order Details].Action, [Order Details].UnitPrice, " & vbCrLf &
                "                [Order Details].OrderID, Customers.CompanyName"
            '
            Dim _Controlist As New List(Of Control)
            Dim sqlcmd As New SqlClient.SqlCommand
            Dim mydr As SqlClient.SqlDataReader = Nothing
            Dim mycon As New SqlClient.SqlConnection(G.ConnectionString)
            Try
                mycon.Open()
                sqlcmd.Connection = mycon
                sqlcmd.CommandText = strSQL
                sqlcmd.Parameters.AddWithValue("@UserCode", SQL_UserCode)
                mydr = sqlcmd.ExecuteReader
                '
                Do While mydr.Read
                    ' A row that fails to build is skipped silently, and i is not advanced for it.
                    Try

                        Dim doneItem As New UcMonitor2Done
                        doneItem.Name = String.Format("UcOrderDetails{0}", i)
                        doneItem.ProductNameTb.Text = mydr.Item("CompanyName").ToString
                        ' Zero decimals and no digit grouping, so 3 shows as " X 3".
                        doneItem.ProductName2.Text = " X " & FormatNumber(mydr.Item("Quantity"), 0, TriState.UseDefault, TriState.UseDefault, TriState.False)
                        doneItem.UnitPrice.Text = ""

                        AddHandler doneItem.ProductNameTb.MouseClick, AddressOf BtnMonitor2DoneClick
                        AddHandler doneItem.ProductName2.MouseClick, AddressOf BtnMonitor2DoneClick
                        AddHandler doneItem.MouseClick, AddressOf BtnMonitor2DoneClick

                        ' The label, the quantity and the tile all get the OrderID, so the handler
                        ' reads the same Tag whichever part is clicked.
                        doneItem.ProductNameTb.Tag = mydr.Item("OrderID").ToString
                        doneItem.ProductName2.Tag = mydr.Item("OrderID").ToString
                        doneItem.Tag = mydr.Item("OrderID").ToString

                        _Controlist.Add(doneItem)
                        i += 1

                    Catch ex As Exception

                    End Try
                Loop
                mydr.Close()
                mycon.Close()
                '画入容器
                If _Controlist.Count > 0 Then .Controls.AddRange(_Controlist.ToArray)

            Catch ex As Exception
                MsgBox(ex.Message)
            Finally
                If mydr IsNot Nothing Then mydr.Close()
                sqlcmd.Dispose()
                mycon.Close()
            End Try
            .ResumeLayout()
        End With
    End Sub

    Public Sub BtnMonitor2DoneClick(sender As Object, e As EventArgs)
        If SQL_UserCode.Length > 0 Then
            ' Setting Action to '' makes its DATALENGTH zero, so these rows drop out of the query
            ' in 显示传菜订单.
            Dim _strsql As String = String.Format("Update [Order Details] set  [Action]='' where [OrderID]={0} and [UserCode]='{1}'", sender.Tag.ToString, SQL_UserCode.Replace("'", "''"))
            SQL_quiry1(_strsql)
            ' Clears every tile, not only the clicked one, and does not query again.
            flpDesk.Controls.Clear()
        End If


    End Sub
End Class
