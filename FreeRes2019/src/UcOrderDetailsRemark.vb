' A popup panel for editing one product line of an order: it loads that line's summed quantity,
' name, remark, routing action and unit price, and writes the changes back when OK is pressed.
' SetItem stores the order, product code and caller number, then calls RefreshRemark to fill the
' fields and, when the product has child products, a list of child tiles. It then centers and
' shows the panel. The plus and minus buttons only change SQL_Quantity in memory. On OK, remark,
' action and price are always written. Only when SQL_Quantity differs from SQL_QuantityOrg,
' captured at load, is a quantity job started on a background thread and are the menu and category
' badges patched.
Imports System.Data.SqlClient
Imports DORVOLIO
Imports DORVOLIO.Models.Restaurant
Imports DORVOLIO.Restaurant

Public Class UcOrderDetailsRemark
    ''' <summary>
    ''' The order whose lines are edited. SetItem sets it, and every query in this class uses it.
    ''' </summary>
    Public SQL_OrderID As Integer
    ''' <summary>
    ''' Passed on unchanged as UcOrderCtrlID in the quantity job built by btnOK_Click.
    ''' </summary>
    Public NO As Int32 = 0
    Public SQL_UserCode As String = ""
    ''' <summary>
    ''' RefreshRemark sets -1 when no product matches the code or the lookup fails. btnOK_Click then
    ''' reloads the whole category panel instead of patching a single tile.
    ''' </summary>
    Public CategoryID As Integer = -1
    ''' <summary>
    ''' Working quantity that Add and Minus change. Its difference from SQL_QuantityOrg drives the
    ''' save and the badge updates.
    ''' </summary>
    Public SQL_Quantity As Integer = 0
    ''' <summary>
    ''' Summed quantity as loaded by RefreshRemark. It stays fixed until the next load, so the
    ''' difference from SQL_Quantity is the net change made in this session.
    ''' </summary>
    Dim SQL_QuantityOrg As Integer
    Dim service As Rservice = New Rservice
    Public Sub SetItem(_SQL_OrderID As Integer, _NO As Int32, _SQL_UserCode As String)
        SQL_OrderID = _SQL_OrderID
        NO = _NO
        SQL_UserCode = _SQL_UserCode
        ' RefreshRemark runs before positioning because it sets Width to 354 or 820 scaled units,
        ' and the centering below needs the final width.
        RefreshRemark()
        Me.Top = 50 * G.dpirate
        ' Centers the panel horizontally on its top-level control, which must exist. For example,
        ' a form 1200 wide and a panel 820 wide give Left = 190.
        Me.Left = (Me.TopLevelControl.Width - Me.Width) / 2
        Me.Visible = True
        Me.BringToFront()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        UnitPriceChg.Visible = False

        Dim myAction As String = ""
        ' This index-to-text mapping must stay the mirror of the Select in RefreshRemark. Index 0,
        ' or no selection, stores an empty action.
        Select Case Action.SelectedIndex
            Case 1
                myAction = "dish"
            Case 2
                myAction = "cook"
            Case 3
                myAction = "bar"
            Case 4
                myAction = "help"
            Case 5
                myAction = "god"
            Case Else
                myAction = ""
        End Select
        ' The price is formatted with the invariant culture so that the decimal separator in the
        ' SQL is always a dot. Quotes in the remark and the code are doubled. Every row of this
        ' order with this product code gets the same remark, action and price, matching the rows
        ' that RefreshRemark summed.
        Dim sqlstr As String = $"Update [Order Details] set  [Remark]='{Remark.Text.Replace("'", "''")}',[Action]='{myAction}',UnitPrice={UnitPriceChg.Value.ToString(Globalization.CultureInfo.InvariantCulture)} where [OrderID]={SQL_OrderID} and [UserCode]='{If(SQL_UserCode, "").Replace("'", "''")}'"
        SQL_quiry1(sqlstr)
        ' Redraws the order details list so the new remark and price show at once.
        ClassOrders.refreshOrderDetalis(SQL_OrderID, FormRes.page2_L_panel_flpOrderDetalis, Nothing)
        '刷新列表
        '----------------------------------------------------------
        If SQL_QuantityOrg <> SQL_Quantity Then
            ' For example, loading 3 and pressing + twice gives Quantity 5 and QuantityOrg 3. The
            ' job carries both values, so its handler can work from either the delta or the
            ' target.
            Dim addOrderQty = New Rservice.AddOrderQty
            With addOrderQty
                .UserCode = SQL_UserCode
                .OrderID = SQL_OrderID
                .Quantity = SQL_Quantity
                .QuantityOrg = SQL_QuantityOrg
                .UcOrderCtrlID = NO
            End With

            ' Thread.Start returns at once, so the badge updates below run without waiting for the
            ' quantity save to finish.
            Dim saveThread = New Threading.Thread(AddressOf FormRes.ThreadProcess)
            saveThread.Start(addOrderQty)

            '刷新主菜单

            FormRes.flpOrdersMenu.AutoScrollPosition = New Point(0, 0)
            ' The tile name "OrdersMenu" plus the code matches the naming in
            ' RefreshOrdersParentCodeMenu. The search is not recursive, so only direct children of
            ' flpOrdersMenu are found.
            Dim Cntls() As Control = FormRes.flpOrdersMenu.Controls.Find("OrdersMenu" & SQL_UserCode, False)
            If Cntls.Length > 0 Then
                Dim menuTile As UcOrderCtrl = Cntls(0)
                If Not menuTile Is Nothing Then
                    ' The count is shown without digit grouping, and the badge is hidden when the
                    ' count is zero.
                    If SQL_Quantity <> 0 Then
                        menuTile.Quantity.Text = FormatNumber(SQL_Quantity, 0, TriState.UseDefault, TriState.UseDefault, TriState.False)
                        menuTile.Quantity.Visible = True
                    Else
                        menuTile.Quantity.Visible = False
                        menuTile.Quantity.Text = "0"
                    End If

                End If
            End If

            '刷新分类
            If CategoryID = -1 Then
                '可能点击了左侧CategoryID上的+ -按钮
                ClassCategorie.loadcatalogo(SQL_OrderID, FormRes.flpCategory)
            Else
                '右侧点击的菜单内部按钮
                Dim CntlsCategory() As Control = FormRes.flpCategory.Controls.Find("flpCategory" & CategoryID, False)
                If CntlsCategory.Length > 0 Then
                    Dim categoryTile As UcCategories = CntlsCategory(0)
                    If Not categoryTile Is Nothing Then
                        ' The category count is shifted by the net change. For example, a tile
                        ' showing 7 with a change from 3 to 5 becomes 7 + 5 - 3 = 9. The tile text
                        ' must be an integer for CInt.
                        categoryTile.Quantity.Text = (CInt(categoryTile.Quantity.Text) + SQL_Quantity - SQL_QuantityOrg).ToString()
                        If categoryTile.Quantity.Text.ToInt <> 0 Then
                            categoryTile.Quantity.Visible = True
                        Else
                            categoryTile.Quantity.Visible = False
                        End If
                    End If
                End If
            End If
        End If
        '----------------------------------------------------------
        FormRes.UcKeyboard1.TextBoxInput.Text = String.Empty

        ' Clears the keyboard input first, then collapses the second panel of the main split
        ' container before hiding this editor.
        FormRes.SplitContainerMain.Panel2Collapsed = True
        Me.Hide()
    End Sub
    ''' <summary>
    ''' If the product's rows in this order split into several groups by name, remark, action or
    ''' price, the loop visits each group, and the last group read sets every field, quantity
    ''' included. An error on one row is swallowed, so fields keep whatever the earlier rows set.
    ''' </summary>
    Sub RefreshRemark()

        Try
            ' First throws when no product matches. CategoryID is then reset to -1. A
            ' null category becomes 0.
            CategoryID = Startup.fsql.Select(Of ResProducts)().Where(Function(a) a.UserCode = SQL_UserCode).Take(1).ToList(Function(a) If(a.CategoryID, 0)).First
        Catch ex As Exception
            CategoryID = -1
        End Try

        ' The integer order ID is placed straight into the text, while the product code goes in as
        ' a parameter.
        Dim SQL = String.Format("Select SUM(Quantity) As Quantity, [ProductName],[Remark],[Action],UnitPrice FROM  [Order Details] where [OrderID]={0} And [UserCode]=@UserCode group by [ProductName],[Remark],[Action],UnitPrice", SQL_OrderID)
        Dim sqlcmd As SqlClient.SqlCommand
        Dim MyReader As SqlClient.SqlDataReader
        Dim SqlConnection1 As SqlClient.SqlConnection
        sqlcmd = New SqlClient.SqlCommand
        SqlConnection1 = New SqlClient.SqlConnection(G.ConnectionString)
        Try
            SqlConnection1.Open()
            sqlcmd.Connection = SqlConnection1
            sqlcmd.CommandText = SQL
            sqlcmd.Parameters.AddWithValue("@UserCode", If(SQL_UserCode, ""))
            MyReader = sqlcmd.ExecuteReader
            While MyReader.Read
                Try
                    ProductNameLb.Text = MyReader("ProductName").ToString
                    UnitPrice.Text = FormatNumber(MyReader("UnitPrice").ToString, 2)
                    ' The editor's range is widened when a stored value falls outside it, so the
                    ' stored price is kept.
                    Dim storedPrice As Decimal = (FormatNumber(MyReader("UnitPrice").ToString, 2)).ToDecimal
                    If storedPrice > UnitPriceChg.Maximum Then UnitPriceChg.Maximum = storedPrice
                    If storedPrice < UnitPriceChg.Minimum Then UnitPriceChg.Minimum = storedPrice
                    UnitPriceChg.Value = storedPrice

                    ' Digit grouping is turned off so the text converts back to an integer on the
                    ' next line. For example, 1200 stays "1200" rather than "1,200".
                    Quantity.Text = FormatNumber(MyReader("Quantity").ToString, 0, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    ' The text is converted to Integer. Both quantities start equal, so a new load
                    ' always begins with no pending change.
                    SQL_QuantityOrg = Quantity.Text
                    SQL_Quantity = SQL_QuantityOrg

                    Remark.Text = MyReader("Remark").ToString
                    UnitPriceChg.Visible = False
                    ' Adding a dish routes it as Cook/Bar (FormRes.ThreadProcess), this editor as cook/bar: both are shown.
                    Select Case MyReader("Action").ToString.ToLower
                        Case "dish"
                            Action.SelectedIndex = 1
                        Case "cook"
                            Action.SelectedIndex = 2
                        Case "bar"
                            Action.SelectedIndex = 3
                        Case "help"
                            Action.SelectedIndex = 4
                        Case "god"
                            Action.SelectedIndex = 5
                        Case Else
                            Action.SelectedIndex = 0

                    End Select


                Catch ex As Exception
                End Try
            End While
            MyReader.Close()
            SqlConnection1.Close()
        Catch ex As Exception
        Finally
            SqlConnection1.Close()
        End Try

        Try
            ' A positive count widens the panel to show the child list and fills it. Otherwise the
            ' narrow layout is used and the child list is left as it was.
            Dim prCount = service.GetProductsCount(SQL_UserCode)
            If prCount > 0 Then
                Me.Width = 820 * G.dpirate
                initOrdersParentCodeMenu(flpOrdersParentCodeMenu)
                RefreshOrdersParentCodeMenu(flpOrdersParentCodeMenu)
            Else
                Me.Width = 354 * G.dpirate
            End If

        Catch ex As Exception

        End Try
    End Sub

    '以父产品的代号,初始化所有父菜单的内容
    Private Sub initOrdersParentCodeMenu(flpApp As FlowLayoutPanel)

        ' Builds one blank tile per counted product, with empty tags, all added in one batch.
        ' RefreshOrdersParentCodeMenu then fills these tiles by position and renames them.
        flpApp.SuspendLayout()
        flpApp.Controls.Clear()
        Try
            Dim prCount = service.GetProductsCount(SQL_UserCode)
            Dim Cntllist As New List(Of Control)
            For idx As Integer = 0 To prCount.ToInt - 1
                Dim OrdersParentMenu1 As New UcOrderDetailsRemarkParentInfo
                OrdersParentMenu1.Name = "OrdersMenuInit" & idx
                OrdersParentMenu1.ProductNameLb.Text = ""
                OrdersParentMenu1.Quantity.Text = "0"
                OrdersParentMenu1.UnitPrice.Text = ""

                OrdersParentMenu1.btnAddmenu.Tag = ""
                OrdersParentMenu1.btnMinusmenu.Tag = ""

                ' Both buttons of every tile share the BtnClick handler. Their tags stay empty
                ' until the refresh writes the position, code and category.
                AddHandler OrdersParentMenu1.btnAddmenu.Click, AddressOf BtnClick
                AddHandler OrdersParentMenu1.btnMinusmenu.Click, AddressOf BtnClick

                Cntllist.Add(OrdersParentMenu1)
            Next


            If Cntllist.Count > 0 Then
                flpApp.Controls.AddRange(Cntllist.ToArray())
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        flpApp.ResumeLayout()


    End Sub

    ''' <summary>
    ''' Lists the child products whose parent is this code, left-joined to their summed quantities
    ''' in this order, so products not yet ordered still appear. Tiles are reused by position, and
    ''' new ones are created only when there are more rows than tiles.
    ''' </summary>
    Public Sub RefreshOrdersParentCodeMenu(flpApp As FlowLayoutPanel)

        flpApp.SuspendLayout()
        Dim idx As Integer = 0

        Dim strWhere As String = ""
        Dim joinType As String = " LEFT OUTER JOIN "
        Dim strSql As String = ""

        If Rservice.IsNumeric(SQL_OrderID) Then
            strWhere = " where Products.parent=@Parent "
            strSql =
                $"SELECT   Products.UserCode, Products.ProductName, Products.ProductName2, Products.UnitPrice, Products.CategoryID, 
                Products.Step, Products.limitQty, derivedtbl_1.Quantity AS Quantity,derivedtbl_1.Remark,derivedtbl_1.[action] 
FROM      Products {joinType}
                    (SELECT   SUM(Quantity) AS Quantity, UserCode, Remark,[action] 
FROM      [Order Details]
WHERE   (OrderID = {SQL_OrderID})  
GROUP BY UserCode,Remark,[action]) AS derivedtbl_1 ON derivedtbl_1.UserCode = Products.UserCode 
{strWhere} 
GROUP BY Products.UserCode, Products.ProductName, Products.ProductName2, Products.UnitPrice, Products.CategoryID, 
                Products.Step, Products.limitQty, derivedtbl_1.Quantity,derivedtbl_1.Remark,derivedtbl_1.[action]"
        End If
        ' Sorts by category, then code length, then code. For example, "A2" sorts before "A10",
        ' even though a plain text sort would put it after.
        strSql &= " order by Products.CategoryID,LEN(Products.UserCode),Products.UserCode"

        Dim Cntllist As New List(Of Control)
        Dim sqlcmd As SqlClient.SqlCommand
        Dim MyReader As SqlClient.SqlDataReader
        Dim SqlConnection1 As SqlClient.SqlConnection
        sqlcmd = New SqlClient.SqlCommand
        SqlConnection1 = New SqlClient.SqlConnection(G.ConnectionString)

        Try
            SqlConnection1.Open()
            sqlcmd.Connection = SqlConnection1
            sqlcmd.CommandText = strSql
            sqlcmd.Parameters.AddWithValue("@Parent", If(SQL_UserCode, ""))
            MyReader = sqlcmd.ExecuteReader
            While MyReader.Read
                Dim isNew As Boolean = False
                Dim OrdersParentMenu1 As UcOrderDetailsRemarkParentInfo = Nothing
                Try
                    ' An index past the last tile throws. The empty Catch leaves the variable
                    ' Nothing, so a new tile is created for that row.
                    OrdersParentMenu1 = flpApp.Controls(idx)
                Catch ex As Exception
                End Try
                If OrdersParentMenu1 Is Nothing Then
                    OrdersParentMenu1 = New UcOrderDetailsRemarkParentInfo
                    isNew = True

                End If
                OrdersParentMenu1.Quantity.Visible = False
                OrdersParentMenu1.ProductNameLb.Text = MyReader("ProductName").ToString
                ' A product not ordered has a null quantity. Its text is then empty and not
                ' numeric, so the badge gets "0" and stays hidden.
                If Rservice.IsNumeric(MyReader("Quantity").ToString) AndAlso CInt(MyReader("Quantity").ToString) > 0 Then
                    OrdersParentMenu1.Quantity.Text = FormatNumber(MyReader("Quantity").ToString, 0, TriState.UseDefault, TriState.UseDefault, TriState.False)
                    OrdersParentMenu1.Quantity.Visible = True
                Else
                    OrdersParentMenu1.Quantity.Text = "0"
                End If

                ' The price gets the currency text read from the configuration.
                OrdersParentMenu1.UnitPrice.Text = FormatNumber(MyReader("UnitPrice").ToString, 2) & $" {service.GetConfig(EnumsRes.ConfigKey.PrintStrCurrency)}"

                OrdersParentMenu1.Name = "OrdersMenu" & MyReader("UserCode").ToString
                ' Each button tag takes the form name:position:code:category. For example, the
                ' third row with code A10 in category 5 gives "btnAddmenu:2:A10:5".
                Dim NameParents As String = idx & ":" & MyReader("UserCode").ToString & ":" & MyReader("CategoryID").ToString
                OrdersParentMenu1.btnAddmenu.Tag = "btnAddmenu:" & NameParents
                OrdersParentMenu1.btnMinusmenu.Tag = "btnMinusmenu:" & NameParents
                If isNew Then
                    Cntllist.Add(OrdersParentMenu1)
                End If
                idx += 1
            End While
            MyReader.Close()
            SqlConnection1.Close()

            If Cntllist.Count > 0 Then
                flpApp.Controls.AddRange(Cntllist.ToArray())
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            If MyReader IsNot Nothing Then MyReader.Close()
            SqlConnection1.Close()
        End Try

        '如果原来所在位置多,这次少,把多出来的清空
        Try
            ' Tiles left over from an earlier, longer list are blanked and their buttons hidden
            ' rather than removed, so a later refresh can reuse them by position.
            For infoidx As Integer = idx To flpApp.Controls.Count - 1
                Dim OrdersParentMenuA As UcOrderDetailsRemarkParentInfo
                OrdersParentMenuA = CType(flpApp.Controls(infoidx), UcOrderDetailsRemarkParentInfo)
                OrdersParentMenuA.ProductNameLb.Text = ""
                OrdersParentMenuA.Quantity.Text = "0"
                OrdersParentMenuA.UnitPrice.Text = ""
                OrdersParentMenuA.btnAddmenu.Tag = ""
                OrdersParentMenuA.btnMinusmenu.Tag = ""
                OrdersParentMenuA.Quantity.Visible = False
                OrdersParentMenuA.btnAddmenu.Visible = False
                OrdersParentMenuA.btnMinusmenu.Visible = False
            Next

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


        flpApp.ResumeLayout()
    End Sub

    Private Sub btnMinusmenu_Click(sender As Object, e As EventArgs) Handles btnMinusmenu.Click
        Minus()
    End Sub

    ''' <summary>
    ''' Does nothing while ClassOrders.EnableMinsMenu is false. The result is clamped at zero unless
    ''' returns are enabled in the configuration. For example, 3 minus 10 gives 0, or -7 when
    ''' returns are allowed.
    ''' </summary>
    Private Sub Minus(Optional step1 As Integer = 1)
        Try
            '检查是否允许退单
            If Not ClassOrders.EnableMinsMenu Then Exit Sub
            SQL_Quantity -= step1
            If service.GetConfigBool(EnumsRes.ConfigKey.EnableReturnProducts) = False Then
                If SQL_Quantity < 0 Then SQL_Quantity = 0
            End If


            Quantity.Text = FormatNumber(SQL_Quantity, 0, TriState.UseDefault, TriState.UseDefault, TriState.False)
        Catch ex As Exception
        End Try

    End Sub

    Private Sub btnMinusmenu10_Click(sender As Object, e As EventArgs) Handles btnMinusmenu10.Click
        Minus(10)
    End Sub

    Private Sub ButtonAddMenu_Click(sender As Object, e As EventArgs) Handles ButtonAddMenu.Click
        Add()
    End Sub

    ''' <summary>
    ''' There is no upper bound. The new value only reaches the database through btnOK_Click.
    ''' </summary>
    Private Sub Add(Optional step1 As Integer = 1)
        Try
            SQL_Quantity += step1
            Quantity.Text = FormatNumber(SQL_Quantity, 0, TriState.UseDefault, TriState.UseDefault, TriState.False)
        Catch ex As Exception
        End Try

    End Sub

    Private Sub ButtonAddMenu10_Click(sender As Object, e As EventArgs) Handles ButtonAddMenu10.Click
        Add(10)

    End Sub

    Private Sub Me_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ForeachPanelControls(Me)
    End Sub
    ''' <summary>
    ''' 点击数量关闭 不再弹出键盘
    ''' </summary>
    Private Sub Quantity_Click(sender As Object, e As EventArgs) Handles Quantity.Click
        ' Hides the panel without saving. The next SetItem reloads both quantities, so the unsaved
        ' change is dropped.
        Me.Hide()
    End Sub

    Private Sub UnitPrice_Click(sender As Object, e As EventArgs) Handles UnitPrice.Click
        ' The price editor is hidden on every load and on OK, and only this click brings it back.
        UnitPriceChg.Visible = True
        UnitPriceChg.Focus()

    End Sub

    ''' <summary>
    ''' Selecting all the text on focus or on mouse down lets new typing replace the price instead
    ''' of being appended to it.
    ''' </summary>
    Private Sub UnitPrice_Enter(sender As Object, e As EventArgs) Handles UnitPriceChg.Enter, UnitPriceChg.MouseDown
        SelectAll(sender)

    End Sub
End Class
