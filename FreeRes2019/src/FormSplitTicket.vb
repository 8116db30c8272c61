Imports DORVOLIO
Imports DORVOLIO.Restaurant

''' <summary>
''' Splits the open order (G.Global_LastOrderID): the quantities entered under "拆出" move to a new order
''' of the same table (G.Global_OrderID_SplitTicket), to be paid on its own; the dishes keep their kitchen
''' marks but are not printed again. Returns Yes when something moved.
''' </summary>
Public Class FormSplitTicket
    Inherits Form

    ''' <summary>
    ''' Bound to lines in Load. With AllowUserToAddRows off, the grid shows only the order's grouped
    ''' lines and no blank new row that btnOK_Click would have to skip.
    ''' </summary>
    Friend WithEvents DgvLines As New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False, .RowHeadersVisible = False, .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill}
    Friend WithEvents btnOK As New Button With {.Text = "OK", .Dock = DockStyle.Right, .Width = 120, .BackColor = Color.OrangeRed, .ForeColor = Color.White}
    Friend WithEvents btnCancel As New Button With {.Text = "《", .Dock = DockStyle.Left, .Width = 120}
    ''' <summary>
    ''' One row per UserCode, ProductName and UnitPrice with the net quantity, plus the editable 拆出
    ''' column that btnOK_Click reads.
    ''' </summary>
    Dim lines As New DataTable

    Sub New()
        Me.Text = "拆单"
        Me.ClientSize = New Size(640, 480)
        Me.StartPosition = FormStartPosition.CenterParent
        Dim bottom As New Panel With {.Dock = DockStyle.Bottom, .Height = 50}
        bottom.Controls.AddRange({btnOK, btnCancel})
        ' The Fill grid is added before the bottom panel, so layout docks the panel first and the
        ' grid takes only the space left above it.
        Me.Controls.AddRange({DgvLines, bottom})
        ' Enter clicks OK, and Esc clicks the back button.
        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel
    End Sub

    Private Sub FormSplitTicket_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lines = New DataTable
        ' Lines of one dish are summed, and HAVING drops dishes that net to zero. For example, +2
        ' and −2 of the same UserCode at the same price give no row, so they cannot be split.
        Using ad As New SqlClient.SqlDataAdapter("SELECT UserCode, ProductName, UnitPrice, SUM(Quantity) AS Quantity FROM [Order Details] WHERE OrderID = @OrderID GROUP BY UserCode, ProductName, UnitPrice HAVING SUM(Quantity) <> 0", G.ConnectionString)
            ad.SelectCommand.Parameters.AddWithValue("@OrderID", G.Global_LastOrderID.ToInt)
            ad.Fill(lines)
        End Using
        ' DefaultValue applies only to rows added later, so the rows just filled hold DBNull here.
        ' The loop below sets them to 0, so that CInt(r("拆出")) in btnOK_Click does not fail.
        lines.Columns.Add("拆出", GetType(Integer)).DefaultValue = 0
        For Each r As DataRow In lines.Rows
            r("拆出") = 0
        Next
        DgvLines.DataSource = lines
        For Each c As DataGridViewColumn In DgvLines.Columns
            ' Only 拆出 can be edited; the quantities and prices stay as read.
            c.ReadOnly = c.Name <> "拆出"
        Next
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Commits a cell still being edited, so a number typed but not yet left still counts.
        DgvLines.EndEdit()
        Dim oldID As Integer = G.Global_LastOrderID.ToInt
        ' Zero and negative amounts are ignored. If nothing is left, no new order is created.
        Dim moves = lines.Rows.Cast(Of DataRow).Where(Function(r) CInt(r("拆出")) > 0).ToList()
        If moves.Count = 0 Then
            Me.DialogResult = DialogResult.Cancel
            Exit Sub
        End If
        Dim newID As Integer
        Using cn As New SqlClient.SqlConnection(G.ConnectionString)
            cn.Open()
            Using cmd As New SqlClient.SqlCommand("SELECT MAX(OrderID) + 1 FROM Orders", cn)
                newID = CInt(cmd.ExecuteScalar())
            End Using
            ' Copies only these header columns of the old order under the new ID; any other column
            ' of Orders takes its default.
            Using cmd As New SqlClient.SqlCommand("INSERT INTO Orders (OrderID, ShipCity, TaxInclude, CustomerID, Status, RequiredDate, OrderDate) SELECT @NewID, ShipCity, TaxInclude, CustomerID, Status, RequiredDate, OrderDate FROM Orders WHERE OrderID = @OldID", cn)
                cmd.Parameters.AddWithValue("@NewID", newID)
                cmd.Parameters.AddWithValue("@OldID", oldID)
                cmd.ExecuteNonQuery()
            End Using
            For Each r In moves
                ' The move is clamped to what the line holds. For example, Quantity 3 with 拆出 5
                ' moves 3.
                Dim qty As Integer = Math.Min(CInt(r("拆出")), CInt(r("Quantity")))
                ' The dish comes to the new order as its line (nothing left to print) and leaves the old order's line,
                ' which is dropped at 0 when it has nothing to print: a dish is one line of an order (FormRes.ThreadProcess).
                For Each statement In {"INSERT INTO [Order Details] (OrderID, ProductID, UserCode, ProductName, Quantity, UnitPrice, Discount, Tax, PrnQty, Action, Remark) " &
                        "SELECT TOP 1 @NewID, ProductID, UserCode, ProductName, @Qty, UnitPrice, Discount, Tax, 0, Action, Remark FROM [Order Details] WHERE OrderID = @OldID AND UserCode = @UserCode",
                        "UPDATE [Order Details] SET Quantity = Quantity - @Qty WHERE OrderID = @OldID AND UserCode = @UserCode",
                        "DELETE FROM [Order Details] WHERE OrderID = @OldID AND UserCode = @UserCode AND Quantity = 0 AND ISNULL(PrnQty, 0) = 0"}
                    ' The three statements run in this order for each dish: insert the new line
                    ' with PrnQty 0, subtract from the old line, then delete the old line if it
                    ' reached 0 with nothing printed.
                    Using cmd As New SqlClient.SqlCommand(statement, cn)
                        ' All four parameters go to every statement, and each statement uses only
                        ' the ones it names.
                        cmd.Parameters.AddWithValue("@NewID", newID)
                        cmd.Parameters.AddWithValue("@Qty", qty)
                        cmd.Parameters.AddWithValue("@OldID", oldID)
                        cmd.Parameters.AddWithValue("@UserCode", r("UserCode").ToString)
                        cmd.ExecuteNonQuery()
                    End Using
                Next
            Next
        End Using
        Dim svc As New Rservice
        ' Both totals are recomputed only after every line has moved and the connection is closed,
        ' so each total sees the final lines.
        svc.OrderTotal(oldID, True)
        svc.OrderTotal(newID, True)
        ' The caller reads the new order's ID here after this dialog returns Yes.
        G.Global_OrderID_SplitTicket = newID.ToString
        Me.DialogResult = DialogResult.Yes
    End Sub
End Class
