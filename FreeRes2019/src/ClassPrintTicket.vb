' Routes ticket printing and label printing for an order. PrintIt hands the work to
' Rservice.PrintIt and passes two callbacks: the preview function, and a routine that reloads the
' category, order-menu and order-detail panels of FormRes for a given order ID. The preview
' function shows the ticket text in UcLog1 instead of printing when the PrintEnable configuration
' is false. PrintTscLabel reads an order's detail rows and sends one TSC label per row.
Imports ControlList = System.Collections.Generic.List(Of System.Windows.Forms.Control)
Imports SYSsql = System.Data.SqlClient
Imports O = System.Object
Imports DORVOLIO
Imports DORVOLIO.Models
Imports DORVOLIO.Restaurant
Imports System.IO.Ports
Imports DORVOLIO.EnumsRes

Public Class ClassPrintTicket
    ''' <summary>
    ''' Returns True when it handled the ticket itself, either by showing only AttMsg or by showing
    ''' the preview. It returns False when printing is enabled or an exception occurs, and leaves
    ''' the rest to the caller.
    ''' </summary>
    Private Shared Function 打印预览(ticket_txt As String, Optional PrintTypeStr As String = Nothing,
                                  Optional AttMsg As String = Nothing) As Boolean
        Try
            ' A null ticket with a message means there is nothing to print, so only the message is
            ' shown.
            If ticket_txt Is Nothing AndAlso AttMsg IsNot Nothing Then
                MsgBox(AttMsg, , "提示")
                Return True
            End If
            Dim svc As New Rservice, isShowPrev = svc.GetConfigBool(ConfigKey.PrintEnable)
            If isShowPrev = False Then
                ticket_txt = svc.ReplaceSimplo(ticket_txt)
                ' Text is appended, so successive previews pile up until PrintIt clears the label
                ' or a message is acknowledged.
                UcLog1.Label1.Text += ticket_txt & If(String.IsNullOrWhiteSpace(PrintTypeStr), "",
                                                           Environment.NewLine & "Impresion：" &
                                                           PrintTypeStr)

                UcLog1.Top = 0
                UcLog1.Left = 0

                UcLog1.Visible = True
                UcLog1.BringToFront()
                ' After the message box is closed, the label is cleared so the next preview starts
                ' empty.
                If AttMsg IsNot Nothing Then
                    MsgBox(AttMsg, , "打印预览")
                    UcLog1.Label1.Text = ""
                End If
                Return True
            End If
        Catch ex As Exception

        End Try
        Return False
    End Function

    Public Shared Function PrintTscLabel(SQL_OrderID As String, Optional conStr As String = Nothing) As String
        Dim SQL_Detail_info As String =
                "select ProductName,Quantity,case when Remark is null or Remark='' then '' else  Remark end as Remark  from [Order Details] where OrderID= @OrderID"
        Dim cmd As New SqlClient.SqlCommand
        Dim dr As SqlClient.SqlDataReader
        ' Uses the passed connection string when given, otherwise G.ConnectionString.
        Using cn As New SqlClient.SqlConnection(If(conStr, G.ConnectionString))
            Try
                cn.Open()
                cmd.Connection = cn
                cmd.CommandText = SQL_Detail_info
                cmd.Parameters.AddWithValue("@OrderID", SQL_OrderID)
                dr = cmd.ExecuteReader
                Do While dr.Read
                    ' Prints one label per detail row with the product name, the test barcode and
                    ' price from settings, the quantity and the remark. The quantity is formatted
                    ' with no decimals and no digit grouping, so 1200 prints as 1200.
                    WindowsFormsPrint.TSCLIB_DLL.printBarCode(New String() {
                                                              dr("ProductName").ToString, My.Settings.tscTestBarcode,
                                                              My.Settings.tscTestPrice,
                                                              FormatNumber(dr("Quantity").ToString, 0, , , TriState.False), dr("Remark").ToString
                                                              }, Nothing)
                    ' Lets the UI process messages between labels during long orders.
                    Application.DoEvents()
                Loop
                cn.Close()
            Catch ex As Exception
                MsgBox("错误的原因:" & ex.Message)
                ' On failure, the error text is shown and also returned; success returns Nothing.
                Return ("错误的原因:" & ex.Message)
            End Try
        End Using
        Return Nothing
    End Function

    Public Shared Async Function PrintIt(prntype As PrintType, SQL_OrderID As String, InvoiceInfo As String,
                           Optional ByVal forceEInvoice As Boolean = False) _
        As Threading.Tasks.Task(Of String)
        ' Clears any preview text left from an earlier call, because 打印预览 appends to it.
        UcLog1.Label1.Text = "" 'refresh
        Dim No As Integer?
        ' A non-numeric order ID leaves No as Nothing, and that is passed on to the service.
        If Rservice.IsNumeric(SQL_OrderID) Then No = SQL_OrderID.ToInt

        Dim svc As New Rservice
        Return (Await svc.PrintIt(prntype, No, InvoiceInfo, AddressOf 打印预览,
                               Sub(orderId As Integer)
                                   ClassCategorie.loadcatalogo(orderId.ToString, FormRes.flpCategory)
                                   ClassOrders.RefreshOrdersMenu(orderId.ToString, FormRes.flpOrdersMenu, Nothing, Nothing, False)
                                   ClassOrders.refreshOrderDetalis(orderId.ToString, FormRes.page2_L_panel_flpOrderDetalis, Nothing)
                                   FormRes.flpOrdersMenu.AutoScrollPosition = New Point(0, 0)
                                   FormRes.page2_L_panel_flpOrderDetalis.AutoScrollPosition = New Point(0, 0)
                               End Sub, forceEInvoice,
                               My.Settings.miniFace.ToInt, My.Settings.prnTicketFootNvLogo,
                               FormRes.DateTimePicker1.Value.Date)).Result
    End Function
End Class
