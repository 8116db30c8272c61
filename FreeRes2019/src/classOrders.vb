' Drives the ordering screen's tile panels. It sets up pools of reusable tiles, fills them from
' Rservice or from direct SQL queries, and hides the rows that are left over. AddToOrders handles
' a plus or minus press on a menu tile: it updates the tile and its category badge on screen, then
' hands the new quantity to FormRes.ThreadProcess on a separate thread. The init methods must run
' before the matching refresh methods. The refresh methods fill existing controls by position, and
' the order-detail panels keep a UcSearch at position 0, so their rows start at 1. OrdersMenuCache
' holds the last product list so a refresh can skip the query.
Imports System.Data.SqlClient
Imports DORVOLIO
Imports DORVOLIO.EnumsRes
Imports DORVOLIO.Models.Dto
Imports DORVOLIO.Restaurant
Imports DORVOLIO.Restaurant.Rservice
Imports FreeRes2019.ModuleMain

Public Class ClassOrders


    ''' <summary>
    ''' Holds the list used by the most recent RefreshOrdersMenu call. The field is overwritten on
    ''' every call, including calls that read from the cache.
    ''' </summary>
    Public Shared OrdersMenuCache As List(Of ResOrdersMenu)

    ''' <summary>
    ''' Counter shared by every AddToOrders call. It is used only to number the debug trace lines.
    ''' </summary>
    Private Shared index As Integer = 0

    ''' <summary>
    ''' strArray holds the action name, the tile's position in flpOrdersMenu, the product code, the
    ''' category ID and, optionally, a step quantity. The tile position must match the order of
    ''' FormRes.flpOrdersMenu.Controls, which initOrdersMenu and RefreshOrdersMenu build in list
    ''' order.
    ''' </summary>
    Public Shared Sub AddToOrders(strArray() As String, SQL_OrderID As String)
        Dim action As String = strArray(0)
        Dim tilePosition As String = strArray(1)
        '2=code number
        Dim userCode As String = strArray(2)

        Dim categoryID As String = strArray(3)

        ' The step defaults to 1 when only four fields are given. A fifth field is converted
        ' implicitly from String to Integer, so a value such as "3" adds or removes three at once.
        Dim quan As Integer = If(strArray.Length > 4, strArray(4), 1)


        Dim UcOrderCtrl As UcOrderCtrl = FormRes.flpOrdersMenu.Controls.Item(CInt(tilePosition))

        index += 1
        Debug.WriteLine($"AddToOrders  {index} : {userCode} x {UcOrderCtrl.Quantity.Text}")
        If UcOrderCtrl IsNot Nothing Then

            Dim Quantity As Integer
            ' A blank or non-numeric quantity label counts as 0. The old value is kept in org so
            ' the category badge and the saved record can work from the difference.
            Quantity = If(Rservice.IsNumeric(UcOrderCtrl.Quantity.Text), UcOrderCtrl.Quantity.Text.ToInt, 0)
            Dim org As Integer = Quantity


            If action = "btnAddmenu" Then
                Quantity = Quantity + quan

            ElseIf action = "btnMinusmenu" Then
                ' A minus press is refused before anything on screen changes when EnableMinsMenu
                ' returns False. In that case neither the tile nor the database is touched.
                If Not EnableMinsMenu() Then
                    Return
                End If
                Quantity = Quantity - quan
            End If

            ' Any action other than the two button names leaves Quantity equal to org. The label
            ' is still rewritten and a save with no change is still queued.
            UcOrderCtrl.Quantity.Text = Quantity.ToString
            UcOrderCtrl.switchVisable()

            '分类计数

            Dim categoryIDS As Control() = FormRes.flpCategory.Controls.Find($"flpCategory{categoryID}", False)
            If categoryIDS.Length > 0 Then
                Dim ucCategorie As UcCategories = categoryIDS(0)
                If ucCategorie IsNot Nothing Then
                    ' The category badge moves by the difference only. Example: the badge shows 5
                    ' and the tile goes from 2 to 3, so the badge becomes 5 + 3 − 2 = 6. The badge
                    ' label must hold an integer, or CInt throws.
                    ucCategorie.Quantity.Text = (CInt(ucCategorie.Quantity.Text) + Quantity - org).ToString
                    If ucCategorie.Quantity.Text.ToInt = 0 Then
                        ucCategorie.Quantity.Visible = False
                    Else
                        ucCategorie.Quantity.Visible = True
                    End If
                End If
            End If
            ' Carries both the new and the original quantity, so the saving side can work out the
            ' change. The tile position is sent as UcOrderCtrlID.
            Dim addOrderQty1 = New Rservice.AddOrderQty With {
                .UserCode = userCode,
                .OrderID = SQL_OrderID.ToInt,
                .Quantity = Quantity,
                .QuantityOrg = org,
                .UcOrderCtrlID = tilePosition.ToInt
            }

            ' The save runs on a new thread each time. This method does not wait for it, so fast
            ' repeated presses can start several saves that overlap.
            Dim saveThread As New Threading.Thread(AddressOf FormRes.ThreadProcess)
            saveThread.Start(addOrderQty1)

            UcOrderCtrl.DelayHideBtns()

            Debug.WriteLine($"AddToOrders 执行完 {index} : {userCode} x {UcOrderCtrl.Quantity.Text}")
        End If
    End Sub

    ''' <summary>
    ''' Returns False only when all of these hold: the user is not an admin, reducing without
    ''' logging in is disabled, returning products is not enabled, and the current order's HisTotal
    ''' is numeric. In that case it first shows a message in Chinese and Spanish. Every other case
    ''' returns True.
    ''' </summary>
    Public Shared Function EnableReturn() As Boolean

        Dim rservice1 = New Rservice()
        If Not G.isAdmin AndAlso
         rservice1.GetConfigBool(ConfigKey.EnableCannotReduceWithoutLoggingIn) AndAlso
             Not rservice1.GetConfigBool(ConfigKey.EnableReturnProducts) Then

            If IsNumeric(SQL_quiry1($"SELECT HisTotal FROM Orders where OrderID={G.Global_LastOrderID}")) Then
                MsgBox($"未登录不退减菜{Environment.NewLine}{Environment.NewLine}No se pueden reducir los platos sin iniciar sesión", MsgBoxStyle.OkOnly)
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Same check as EnableReturn, but it ignores the EnableReturnProducts setting. This makes it
    ''' stricter: a non-admin is blocked whenever the login rule is on and HisTotal for
    ''' G.Global_LastOrderID is numeric.
    ''' </summary>
    Public Shared Function EnableMinsMenu() As Boolean
        Dim rservice1 = New Rservice()
        If Not G.isAdmin AndAlso
         rservice1.GetConfigBool(ConfigKey.EnableCannotReduceWithoutLoggingIn) Then
            If IsNumeric(SQL_quiry1($"SELECT HisTotal FROM Orders where OrderID={G.Global_LastOrderID}")) Then
                MsgBox($"未登录不能减菜{Environment.NewLine}{Environment.NewLine}No se pueden reducir los platos sin iniciar sesión", MsgBoxStyle.OkOnly)
                Return False
            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Fills the menu panel with one UcOrderCtrl per product row and reuses tiles by position. A
    ''' non-numeric SQL_OrderID and a missing CategoryID both become null filters for
    ''' Rservice.OrdersMenu. With useCache True no query is made. If no list has been loaded yet,
    ''' the cache is Nothing, the loop throws, and the outer Catch shows the message.
    ''' </summary>
    Public Shared Sub RefreshOrdersMenu(SQL_OrderID As String,
                                        flpApp As FlowLayoutPanel,
                                        Optional CategoryID As String = Nothing,
                                        Optional search As String = Nothing,
                                        Optional useCache As Boolean = False)
        flpApp.SuspendLayout()
        Dim rservice = New Rservice()
        Dim index As Integer = 0
        Dim ctrlList = New List(Of Control)
        ' CType(Nothing, Integer?) keeps both branches of the If typed as Integer?. Without it,
        ' Nothing would become 0 instead of a null filter.
        Dim orderid = If(IsNumeric(SQL_OrderID), SQL_OrderID.ToInt, CType(Nothing, Integer?))
        Dim categoryid1 = If(CategoryID Is Nothing, CType(Nothing, Integer?), CategoryID.ToInt)
        Try

            Dim disablePhoto As Boolean = True
            ' If reading the photo setting fails, the key is added as False and the config is
            ' reloaded. disablePhoto then stays True for this pass.
            Try
                disablePhoto = Not rservice.GetConfigBool(ConfigKey.enablePhoto)
            Catch ex As Exception
                rservice.AddBool(ConfigKey.enablePhoto, Nothing, False)
                rservice.loadCfg(False)
            End Try
            ' The list chosen here is stored back into OrdersMenuCache. A later call with useCache
            ' True then sees exactly what this pass showed.
            Dim dtOrderDetail1 =
               If(useCache, OrdersMenuCache, rservice.OrdersMenu(orderid, categoryid1))
            OrdersMenuCache = dtOrderDetail1
            For Each dr As ResOrdersMenu In dtOrderDetail1
                Dim add = False
                Dim UcOrderCtrl As UcOrderCtrl = Nothing

                Try
                    ' Tiles already in the panel are reused in order and made visible again. A
                    ' control at that position that is not a UcOrderCtrl makes the cast throw; the
                    ' empty Catch leaves UcOrderCtrl as Nothing, so a new tile is made.
                    If flpApp.Controls.Count > index Then
                        UcOrderCtrl = flpApp.Controls(index)
                        UcOrderCtrl.Visible = True
                    End If

                Catch ex As Exception
                End Try

                If UcOrderCtrl Is Nothing Then
                    UcOrderCtrl = New UcOrderCtrl
                    add = True
                End If

                ' index is passed to the tile as its position. AddToOrders later uses that same
                ' number to find the tile in FormRes.flpOrdersMenu.
                UcOrderCtrl.SetItem(dr, index, CategoryID, disablePhoto, search)
                If add Then
                    ctrlList.Add(UcOrderCtrl)
                End If
                index += 1
            Next
            If ctrlList.Count > 0 Then
                ' New tiles are added in one batch after the loop, so they follow the reused ones
                ' and positions stay equal to list indexes.
                flpApp.Controls.AddRange(ctrlList.ToArray)
            End If
        Catch ex As Exception

            MsgBox(ex.Message)
        End Try

        ' The force-refresh flag is cleared even when loading failed and the error was shown.
        G.flagForceRefreshProducts = False
        flpApp.ResumeLayout()
        ' The separate scrollbar mirrors the panel's own vertical scroll. Example: a maximum of
        ' 1000 gives LargeChange 200 and SmallChange 100.
        FormRes.VScroll_flpOrdersMenu.Visible = FormRes.flpOrdersMenu.VerticalScroll.Visible
        If FormRes.flpOrdersMenu.VerticalScroll.Visible Then
            Dim scrollMaximum = FormRes.flpOrdersMenu.VerticalScroll.Maximum
            FormRes.VScroll_flpOrdersMenu.Maximum = scrollMaximum
            FormRes.VScroll_flpOrdersMenu.LargeChange = (scrollMaximum / 5).ToInt
            FormRes.VScroll_flpOrdersMenu.SmallChange = (scrollMaximum / 10).ToInt
        End If
    End Sub

    ''' <summary>
    ''' Fills the order-detail panel for one order. Rows start at position 1 because
    ''' initOrderDetalis puts a UcSearch at position 0. When SQL_OrderID is not numeric, no rows are
    ''' filled, index stays 1, and every detail row is hidden.
    ''' </summary>
    Public Shared Sub refreshOrderDetalis(SQL_OrderID As String, flpApp As FlowLayoutPanel, Optional prntype As String = Nothing)
        flpApp.SuspendLayout()
        Dim index As Integer = 1
        Dim ctrlList = New List(Of Control)()
        Dim rservice = New Rservice
        If IsNumeric(SQL_OrderID) Then

            Dim dtOrderDetail = rservice.RefreshOrderDetalis(SQL_OrderID.ToInt, prntype)

            ' With print-group ordering on, the print-group totals on btnCalcReport are refreshed
            ' together with the detail list.
            If rservice.GetConfigBool(ConfigKey.OrderByPrintGroup) Then
                refreshPrintGroup(SQL_OrderID)
            End If


            Try
                For Each dr In dtOrderDetail

                    Dim UcOrderDetails As UcOrderDetails = Nothing
                    Dim add = False
                    Try
                        ' Unlike the monitor versions, the index is checked against the count
                        ' before the lookup. Only a cast failure can leave the row as Nothing
                        ' here.
                        If index < flpApp.Controls.Count Then
                            UcOrderDetails = flpApp.Controls(index)
                        End If

                    Catch ex As Exception
                    End Try

                    If UcOrderDetails Is Nothing Then
                        add = True
                        UcOrderDetails = New UcOrderDetails
                        UcOrderDetails.Name = $"flpOrders{index}"
                    End If
                    UcOrderDetails.SetItem(dr, index, prntype)
                    ' Leaves a 30-pixel gap scaled by the DPI factor. Example: a width of 400 and
                    ' a factor of 1.5 give 400 − 45 = 355.
                    UcOrderDetails.Width = (flpApp.Width - 30 * G.dpirate).ToInt
                    If add Then
                        ctrlList.Add(UcOrderDetails)
                    End If

                    index += 1

                Next

                If ctrlList.Count > 0 Then flpApp.Controls.AddRange(ctrlList.ToArray)
            Catch ex As Exception

                MsgBox(ex.Message)
            End Try
        End If


        Try

            ' Every control from the first unused position to the end gets HideItem(index).
            ' Shrinking an order hides the leftover rows instead of removing them, so they can be
            ' reused later.
            For i = index To flpApp.Controls.Count - 1
                Try
                    Dim UcOrderDetails As UcOrderDetails = flpApp.Controls(i)
                    If UcOrderDetails IsNot Nothing Then
                        UcOrderDetails.HideItem(index)
                    End If
                Catch ex As Exception

                End Try

            Next
        Catch ex As Exception

            MsgBox(ex.Message)
        End Try

        flpApp.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Sets btnCalcReport to the totals text from Rservice. The text is cleared first, so the
    ''' button stays empty if the call fails. A non-numeric SQL_OrderID fails inside the Try and is
    ''' reported.
    ''' </summary>
    Public Shared Sub refreshPrintGroup(SQL_OrderID As String)

        FormRes.btnCalcReport.Text = ""
        Dim rservice = New Rservice()
        Try
            Dim totals As String = rservice.RefreshPrintGroup(SQL_OrderID.ToInt)

            FormRes.btnCalcReport.Text = totals

        Catch ex As Exception

            MsgBox(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Builds one button per row of strSQL. Column 0 is the key and column 1 is the caption. A Size
    ''' of Nothing becomes 100×100 and a Padding of Nothing becomes 3 on each side. With the default
    ''' tag1 "test", the prefix is the panel's name: a panel "flpPay" and key 2 give Name "flpPay2"
    ''' and Tag "flpPay:2". Every button uses BtnClick.
    ''' </summary>
    Public Shared Sub initPaymode(flpApp As FlowLayoutPanel, strSQL As String, btnsize As Size, btnColor As String, Optional btnForeColor As String = "#000000", Optional tag1 As String = "test", Optional btnMargin As Padding = Nothing)
        flpApp.SuspendLayout()
        If btnsize = Nothing Then
            btnsize = New Size(100, 100)
        End If
        Dim prefix = If(tag1 = "test", flpApp.Name, tag1)

        Dim cmd As New SqlCommand()
        Dim connection As New SqlConnection(G.ConnectionString)
        Dim ctrlList = New List(Of Control)()
        Try
            Dim dr As SqlDataReader
            connection.Open()
            cmd.Connection = connection
            cmd.CommandText = strSQL
            dr = cmd.ExecuteReader()
            While dr.Read()

                Dim buttonNew As Button = New Button()
                buttonNew.Name = $"{prefix}{dr(0).ToString()}"
                buttonNew.Size = btnsize
                buttonNew.Margin = If(btnMargin = Nothing, New Padding(3, 3, 3, 3), btnMargin)
                buttonNew.BackColor = ColorTranslator.FromHtml(btnColor)
                buttonNew.ForeColor = ColorTranslator.FromHtml(btnForeColor)
                buttonNew.Text = $"{dr(1).ToString()}"
                buttonNew.Tag = $"{prefix}:{dr(0).ToString()}"
                buttonNew.Font = New Font("Microsoft Sans Serif", 10.5!)
                buttonNew.FlatStyle = FlatStyle.Flat
                AddHandler buttonNew.Click, AddressOf BtnClick
                flpApp.Controls.Add(buttonNew)
                ctrlList.Add(buttonNew)
            End While
            dr.Close()
            connection.Close()

            If ctrlList.Count > 0 Then
                flpApp.Controls.AddRange(ctrlList.ToArray)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)

            ' When the exception's HResult equals this value, the database update routine runs
            ' with True after the message is shown.
            If ex.HResult = -2146232060 Then
                ClassUpdateDB.updateDB(True)
            End If

        Finally
            ' The command and the connection are disposed on every path. The reader is closed only
            ' on success.
            cmd.Dispose()
            connection.Dispose()
        End Try
        flpApp.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Prepares the first monitor panel: a UcSearch named "UcCtrl0" at position 0, followed by 21
    ''' blank detail rows (0 to 20). refreshOrderDetalisMonitor1 fills from position 1 and relies on
    ''' this layout.
    ''' </summary>
    Public Shared Sub initOrderDetalisMonitor1(flpApp As FlowLayoutPanel)
        flpApp.SuspendLayout()
        Dim selfCtrl = New UcSearch With {
            .type = BtnFunction.flpOrdersMenuSerch,
            .Name = "UcCtrl0",
            .Width = (flpApp.Width - 30 * G.dpirate).ToInt,
            .Height = (43 * G.dpirate).ToInt
        }

        flpApp.Controls.Add(selfCtrl)

        Try
            Dim ctrlList = New List(Of Control)()


            For i = 0 To 20
                Dim uc = New UcOrderDetails With
                    {
                        .Name = $"UcOrderDetails{i}",
                        .Width = (flpApp.Width - 30 * G.dpirate).ToInt
                }
                uc.ProductNameTb.Text = ""
                uc.Quantity.Text = ""
                uc.UnitPrice.Text = ""
                uc.Remark.Text = ""
                ctrlList.Add(uc)

            Next

            If ctrlList.Count > 0 Then
                flpApp.Controls.AddRange(ctrlList.ToArray)

            End If

        Catch ex As Exception

            MsgBox(ex.Message)
        End Try

        flpApp.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Shows the summed items of all orders whose status equals the in-service literal, optionally
    ''' filtered by action. Rows are grouped by code, remark, action, name and price across orders.
    ''' HAVING drops groups whose quantities cancel, such as +2 and −2. A prntype of "Cook" matches
    ''' any action starting with it, such as "Cook2". Any other non-empty value must match exactly.
    ''' An empty value applies no action filter.
    ''' </summary>
    Public Shared Sub refreshOrderDetalisMonitor1(flpApp As FlowLayoutPanel, prntype As String)
        flpApp.SuspendLayout()
        Dim index As Integer = 1
        Dim ctrlList = New List(Of Control)
        Dim The_Rservice = New Rservice()
        Dim PrintCookTicketOnlyLastPart = The_Rservice.GetConfigBool(ConfigKey.PrintCookTicketOnlyLastPart)
        Dim PrintCookTicketOnlyFirstPart = The_Rservice.GetConfigBool(ConfigKey.PrintCookTicketOnlyFirstPart)

        Dim andwhere = ""
        If prntype.Length > 0 AndAlso prntype = "Cook" Then
            andwhere = " and [Action] like @prntype + '%'"
        ElseIf prntype.Length > 0 Then
            andwhere = " and [Action]=@prntype"
        End If
        ' ORDER BY DATALENGTH before UserCode puts shorter codes first, so "9" comes before "10"
        ' even though a plain string sort would reverse them.
        Dim strSQL = $"SELECT   SUM([Order Details].Quantity) AS Quantity, [Order Details].UserCode, [Order Details].Remark, [Order Details].Action, 
                [Order Details].ProductName, [Order Details].UnitPrice, SUM([Order Details].PrnQty) AS PrnQty 
FROM      [Order Details] INNER JOIN
                Orders ON [Order Details].OrderID = Orders.OrderID
where (Orders.Status = N'服务中') {andwhere}
GROUP BY [Order Details].UserCode, [Order Details].Remark, [Order Details].Action, [Order Details].ProductName, 
                [Order Details].UnitPrice, Orders.Status
HAVING   (SUM([Order Details].Quantity) <> 0) 
ORDER BY DATALENGTH([Order Details].UserCode), [Order Details].UserCode"

        If The_Rservice.GetConfigBool(ConfigKey.OrderByPrintGroup) Then
            ' The print-group variant reaches Categories through Products with outer joins, so
            ' items whose product or category is not found still appear, grouped under a null
            ' PrintGroup. It also keeps only rows whose Action is non-empty.
            strSQL = $"SELECT   SUM([Order Details].Quantity) AS Quantity, [Order Details].UserCode, [Order Details].Remark, [Order Details].Action, 
                [Order Details].ProductName, [Order Details].UnitPrice, SUM([Order Details].PrnQty) AS PrnQty 
FROM      Orders INNER JOIN
                [Order Details] ON Orders.OrderID = [Order Details].OrderID LEFT OUTER JOIN
                Categories RIGHT OUTER JOIN
                Products ON Categories.CategoryID = Products.CategoryID ON [Order Details].ProductID = Products.ProductID
where (Orders.Status = N'服务中') and datalength([Order Details].Action) >0 {andwhere}
GROUP BY Categories.PrintGroup, [Order Details].UserCode, [Order Details].Remark, [Order Details].Action, 
                [Order Details].ProductName, [Order Details].UnitPrice, Orders.Status
HAVING   (SUM([Order Details].Quantity) <> 0)
ORDER BY Categories.PrintGroup, DATALENGTH([Order Details].UserCode), [Order Details].UserCode"

        End If
        ' Create Instance of Connection and Command Object
        Dim myCommand As New SqlCommand()
        Dim connection As New SqlConnection(G.ConnectionString)

        Try

            Dim drProduct As SqlDataReader
            connection.Open()
            myCommand.Connection = connection
            myCommand.CommandText = strSQL
            ' The parameter is always added. When andwhere is empty, the query simply does not
            ' reference it.
            myCommand.Parameters.AddWithValue("@prntype", prntype)
            drProduct = myCommand.ExecuteReader()


            ' Iterate through DataReader object
            While drProduct.Read()

                Dim UcOrderDetails As UcOrderDetails = Nothing
                Dim add = False
                Try
                    ' There is no count check here. Positions past the end throw, the empty Catch
                    ' leaves Nothing, and a new row is created.
                    UcOrderDetails = flpApp.Controls(index)


                Catch ex As Exception
                End Try

                If UcOrderDetails Is Nothing Then
                    add = True
                    UcOrderDetails = New UcOrderDetails
                    UcOrderDetails.Name = $"flpOrders{index}"
                End If
                UcOrderDetails.Width = (flpApp.Width - 30 * G.dpirate).ToInt
                Dim ProductName1 = drProduct("ProductName").ToString()
                ' Only names containing "*" are split, and only when a print type is given. When
                ' both part settings are on, the last-part setting wins.
                If ProductName1.Contains("*") Then
                    If PrintCookTicketOnlyLastPart AndAlso prntype.Length > 0 Then
                        ProductName1 = The_Rservice.GetNamePart(ProductName1, 1)
                    ElseIf PrintCookTicketOnlyFirstPart AndAlso prntype.Length > 0 Then
                        ProductName1 = The_Rservice.GetNamePart(ProductName1, 0)

                    End If

                End If
                UcOrderDetails.ProductNameTb.Text = ProductName1
                ' Zero decimal places and no digit grouping, so a sum of 1234.0 shows as "1234".
                UcOrderDetails.Quantity.Text = FormatNumber(drProduct("Quantity"), 0, , , TriState.False)
                UcOrderDetails.UnitPrice.Visible = False
                UcOrderDetails.Remark.Text = If(drProduct("Remark").ToString() = "", "", drProduct("Remark").ToString())
                ' The action text is appended directly after the remark with no separator. The
                ' Remark label is hidden when both are empty.
                UcOrderDetails.Remark.Text += If(drProduct("action").ToString() = "", "", drProduct("action").ToString())
                UcOrderDetails.Remark.Visible = UcOrderDetails.Remark.Text.Length > 0
                ' Every part of the row carries the same tag, for example
                ' "btnPopupOrderRemarkMonitor2:3:A12". A click anywhere on the row then gives the
                ' same position and code.
                Dim rowTag = $"btnPopupOrderRemarkMonitor2:{index}:{drProduct("UserCode").ToString()}"
                UcOrderDetails.ProductNameTb.Tag = rowTag
                UcOrderDetails.Quantity.Tag = rowTag
                UcOrderDetails.UnitPrice.Tag = rowTag
                UcOrderDetails.Remark.Tag = rowTag
                UcOrderDetails.Tag = rowTag
                UcOrderDetails.Visible = True
                If add Then
                    ctrlList.Add(UcOrderDetails)
                End If
                index += 1
            End While

            drProduct.Close()
            connection.Close()

            If ctrlList.Count > 0 Then
                flpApp.Controls.AddRange(ctrlList.ToArray)
            End If

        Catch ex As Exception

            MsgBox(ex.Message)
        Finally
            myCommand.Dispose()
            connection.Dispose()
        End Try
        Try
            ' Rows after the last filled one are blanked, have their tags removed and are hidden.
            ' Each of them is renamed to the same flpOrders name built from the first unused
            ' position.
            For i = index To flpApp.Controls.Count - 1
                Try
                    Dim UcOrderDetails1 As UcOrderDetails = flpApp.Controls(i)
                    If UcOrderDetails1 IsNot Nothing Then
                        UcOrderDetails1.Remark.Tag = Nothing
                        UcOrderDetails1.Tag = Nothing
                        UcOrderDetails1.Name = $"flpOrders{index}"
                        UcOrderDetails1.ProductNameTb.Text = ""

                        UcOrderDetails1.Quantity.Text = ""
                        UcOrderDetails1.UnitPrice.Text = ""
                        UcOrderDetails1.Remark.Text = ""
                        UcOrderDetails1.Visible = False
                    End If
                Catch ex As Exception
                End Try
            Next
        Catch ex As Exception

            MsgBox(ex.Message)
        End Try

        flpApp.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Same layout as initOrderDetalisMonitor1 but with only six blank rows (0 to 5). Extra rows
    ''' are created by refreshOrderDetalisMonitor2 on demand.
    ''' </summary>
    Public Shared Sub initOrderDetalisMonitor2(flpApp As FlowLayoutPanel)
        flpApp.SuspendLayout()
        Dim selfCtrl = New UcSearch With {
            .type = BtnFunction.flpOrdersMenuSerch,
            .Name = "UcCtrl0",
            .Width = (flpApp.Width - 30 * G.dpirate).ToInt,
            .Height = (43 * G.dpirate).ToInt
        }

        flpApp.Controls.Add(selfCtrl)

        Try
            Dim ctrlList = New List(Of Control)()

            For i = 0 To 5
                Dim uc = New UcOrderDetails With
                    {
                        .Name = $"UcOrderDetails{i}",
                        .Width = (flpApp.Width - 30 * G.dpirate).ToInt
                }
                uc.ProductNameTb.Text = ""
                uc.Quantity.Text = ""
                uc.UnitPrice.Text = ""
                uc.Remark.Text = ""
                ctrlList.Add(uc)

            Next

            If ctrlList.Count > 0 Then
                flpApp.Controls.AddRange(ctrlList.ToArray)

            End If

        Catch ex As Exception

            MsgBox(ex.Message)
        End Try

        flpApp.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Same display as refreshOrderDetalisMonitor1, except that the default query also requires a
    ''' non-empty Action. It also checks the position against the control count before the lookup
    ''' instead of relying on the exception.
    ''' </summary>
    Public Shared Sub refreshOrderDetalisMonitor2(flpApp As FlowLayoutPanel, prntype As String)
        flpApp.SuspendLayout()
        Dim index As Integer = 1
        Dim ctrlList = New List(Of Control)
        Dim The_Rservice = New Rservice()
        Dim PrintCookTicketOnlyLastPart = The_Rservice.GetConfigBool(ConfigKey.PrintCookTicketOnlyLastPart)
        Dim PrintCookTicketOnlyFirstPart = The_Rservice.GetConfigBool(ConfigKey.PrintCookTicketOnlyFirstPart)
        Dim andwhere = ""
        If prntype.Length > 0 AndAlso prntype = "Cook" Then
            andwhere = " and [Action] like @prntype + '%'"
        ElseIf prntype.Length > 0 Then
            andwhere = " and [Action]=@prntype"
        End If
        Dim strSQL = $"SELECT   SUM([Order Details].Quantity) AS Quantity, [Order Details].UserCode, [Order Details].Remark, [Order Details].Action, 
                [Order Details].ProductName, [Order Details].UnitPrice, SUM([Order Details].PrnQty) AS PrnQty 
FROM      [Order Details] INNER JOIN
                Orders ON [Order Details].OrderID = Orders.OrderID
where (Orders.Status = N'服务中') and datalength([Order Details].Action) >0 {andwhere}
GROUP BY [Order Details].UserCode, [Order Details].Remark, [Order Details].Action, [Order Details].ProductName, 
                [Order Details].UnitPrice, Orders.Status
HAVING   (SUM([Order Details].Quantity) <> 0) 
ORDER BY DATALENGTH([Order Details].UserCode), [Order Details].UserCode"

        If The_Rservice.GetConfigBool(ConfigKey.OrderByPrintGroup) Then
            strSQL = $"SELECT   SUM([Order Details].Quantity) AS Quantity, [Order Details].UserCode, [Order Details].Remark, [Order Details].Action, 
                [Order Details].ProductName, [Order Details].UnitPrice, SUM([Order Details].PrnQty) AS PrnQty 
FROM      Orders INNER JOIN
                [Order Details] ON Orders.OrderID = [Order Details].OrderID LEFT OUTER JOIN
                Categories RIGHT OUTER JOIN
                Products ON Categories.CategoryID = Products.CategoryID ON [Order Details].ProductID = Products.ProductID
where (Orders.Status = N'服务中') and datalength([Order Details].Action) >0 {andwhere} 
GROUP BY Categories.PrintGroup, [Order Details].UserCode, [Order Details].Remark, [Order Details].Action, 
                [Order Details].ProductName, [Order Details].UnitPrice, Orders.Status
HAVING   (SUM([Order Details].Quantity) <> 0)
ORDER BY Categories.PrintGroup, DATALENGTH([Order Details].UserCode), [Order Details].UserCode"

        End If

        ' Create Instance of Connection and Command Object
        Dim myCommand As New SqlCommand()
        Dim connection As New SqlConnection(G.ConnectionString)

        Try

            Dim drProduct As SqlDataReader
            connection.Open()
            myCommand.Connection = connection
            myCommand.CommandText = strSQL
            myCommand.Parameters.AddWithValue("@prntype", prntype)
            drProduct = myCommand.ExecuteReader()


            ' Iterate through DataReader object
            While drProduct.Read()

                Dim UcOrderDetails As UcOrderDetails = Nothing
                Dim add = False
                Try
                    ' Positions at or past the end leave the row as Nothing without throwing, so a
                    ' new row is created and added after the loop.
                    If flpApp.Controls.Count > index Then
                        UcOrderDetails = flpApp.Controls(index)
                    End If

                Catch ex As Exception
                End Try

                If UcOrderDetails Is Nothing Then
                    add = True
                    UcOrderDetails = New UcOrderDetails
                    UcOrderDetails.Name = $"flpOrders{index}"
                End If
                UcOrderDetails.Width = (flpApp.Width - 30 * G.dpirate).ToInt
                Dim ProductName1 = drProduct("ProductName").ToString()
                If ProductName1.Contains("*") Then
                    If PrintCookTicketOnlyLastPart AndAlso prntype.Length > 0 Then
                        ProductName1 = The_Rservice.GetNamePart(ProductName1, 1)
                    ElseIf PrintCookTicketOnlyFirstPart AndAlso prntype.Length > 0 Then
                        ProductName1 = The_Rservice.GetNamePart(ProductName1, 0)

                    End If

                End If
                UcOrderDetails.ProductNameTb.Text = ProductName1
                UcOrderDetails.Quantity.Text = FormatNumber(drProduct("Quantity"), 0, , , TriState.False)
                UcOrderDetails.UnitPrice.Visible = False
                UcOrderDetails.Remark.Text = If(drProduct("Remark").ToString() = "", "", drProduct("Remark").ToString())
                UcOrderDetails.Remark.Text += If(drProduct("action").ToString() = "", "", drProduct("action").ToString())
                UcOrderDetails.Remark.Visible = UcOrderDetails.Remark.Text.Length > 0
                ' The tag prefix is the same as in the first monitor, so both panels' rows are
                ' handled by the same popup action.
                Dim rowTag = $"btnPopupOrderRemarkMonitor2:{index}:{drProduct("UserCode").ToString()}"
                UcOrderDetails.ProductNameTb.Tag = rowTag
                UcOrderDetails.Quantity.Tag = rowTag
                UcOrderDetails.UnitPrice.Tag = rowTag
                UcOrderDetails.Remark.Tag = rowTag
                UcOrderDetails.Tag = rowTag
                UcOrderDetails.Visible = True
                If add Then
                    ctrlList.Add(UcOrderDetails)
                End If
                index += 1
            End While
            drProduct.Close()
            connection.Close()

            If ctrlList.Count > 0 Then
                flpApp.Controls.AddRange(ctrlList.ToArray)
            End If

        Catch ex As Exception

            MsgBox(ex.Message)
        Finally
            myCommand.Dispose()
            connection.Dispose()
        End Try
        Try
            ' Leftover rows are cleared, untagged and hidden in the same way as in
            ' refreshOrderDetalisMonitor1.
            For i = index To flpApp.Controls.Count - 1
                Try
                    Dim UcOrderDetails1 As UcOrderDetails = flpApp.Controls(i)
                    If UcOrderDetails1 IsNot Nothing Then
                        UcOrderDetails1.Remark.Tag = Nothing
                        UcOrderDetails1.Tag = Nothing
                        UcOrderDetails1.Name = $"flpOrders{index}"
                        UcOrderDetails1.ProductNameTb.Text = ""

                        UcOrderDetails1.Quantity.Text = ""
                        UcOrderDetails1.UnitPrice.Text = ""
                        UcOrderDetails1.Remark.Text = ""
                        UcOrderDetails1.Visible = False
                    End If
                Catch ex As Exception
                End Try
            Next

        Catch ex As Exception

            MsgBox(ex.Message)
        End Try


        flpApp.ResumeLayout()
    End Sub

#Disable Warning BC42105 ' 由于缺少预期的返回值，异步函数的所有路径都不会返回值 - 请考虑添加“Return <value>”语句
#Disable Warning BC42105 ' 由于缺少预期的返回值，异步函数的所有路径都不会返回值 - 请考虑添加“Return <value>”语句
    ''' <summary>
    ''' Clears the menu panel and rebuilds it with one UcOrderCtrl per product. The count comes from
    ''' Rservice.GetProductsCount(Nothing). The tiles are built inside Task.Run, and the panel is
    ''' filled after the Await. Their positions 0 to n−1 are the positions RefreshOrdersMenu and
    ''' AddToOrders rely on.
    ''' </summary>
    Public Shared Async Sub initOrdersMenu(flpApp As FlowLayoutPanel)
#Enable Warning BC42105 ' 由于缺少预期的返回值，异步函数的所有路径都不会返回值 - 请考虑添加“Return <value>”语句
#Enable Warning BC42105 ' 由于缺少预期的返回值，异步函数的所有路径都不会返回值 - 请考虑添加“Return <value>”语句
        flpApp.SuspendLayout()
        flpApp.Controls.Clear()
        Try
            Dim ctrlList = Await Task.Run(Function()
                                              Dim the_Service = New Rservice
                                              Dim productCount = the_Service.GetProductsCount(Nothing).ToInt
                                              Dim ctrlLists = New List(Of Control)()
                                              For i = 0 To productCount - 1

                                                  Dim uc = New UcOrderCtrl
                                                  uc.InitItem(i)
                                                  ctrlLists.Add(uc)
                                              Next
                                              Return ctrlLists
                                          End Function)

            If ctrlList.Count > 0 Then
                flpApp.Controls.AddRange(ctrlList.ToArray)
            End If

        Catch ex As Exception

            MsgBox(ex.Message)
        End Try

        flpApp.ResumeLayout()
    End Sub

#Disable Warning BC42105 ' 由于缺少预期的返回值，异步函数的所有路径都不会返回值 - 请考虑添加“Return <value>”语句
    ''' <summary>
    ''' Builds the order-detail panel's starting set: a UcSearch at position 0, then 21 rows
    ''' initialised with InitItem(0 to 20). Unlike initOrdersMenu, this method does not clear the
    ''' panel first, so the new controls are appended after any already present. The start and end
    ''' are written to the log.
    ''' </summary>
    Public Shared Async Sub initOrderDetalis(flpApp As FlowLayoutPanel)
#Enable Warning BC42105 ' 由于缺少预期的返回值，异步函数的所有路径都不会返回值 - 请考虑添加“Return <value>”语句
        Log("-初始化详单界面-", "")
        flpApp.SuspendLayout()
        Try
            Dim ctrlList = Await Task.Run(Function()
                                              Dim selfCtrl = New UcSearch With {
                                                     .type = BtnFunction.flpOrdersMenuSerch,
                                                     .Name = "UcCtrl0",
                                                     .Width = (flpApp.Width - 30 * G.dpirate).ToInt,
                                                     .Height = (43 * G.dpirate).ToInt
                                                 }
                                              Dim ctrlLists = New List(Of Control)()
                                              ctrlLists.Add(selfCtrl)
                                              For i = 0 To 20

                                                  Dim uc = New UcOrderDetails
                                                  uc.InitItem(i)
                                                  uc.Width = (flpApp.Width - 30 * G.dpirate).ToInt
                                                  ctrlLists.Add(uc)
                                              Next
                                              Return ctrlLists
                                          End Function)

            If ctrlList.Count > 0 Then
                flpApp.Controls.AddRange(ctrlList.ToArray)
            End If

        Catch ex As Exception

            MsgBox(ex.Message)
        End Try

        ' ResumeLayout runs after the Await, once the controls have been added or the error has
        ' been shown.
        flpApp.ResumeLayout()
        Log("初始化详单界面OK", "")
    End Sub

End Class
