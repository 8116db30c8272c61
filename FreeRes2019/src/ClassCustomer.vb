' Fills WinForms FlowLayoutPanels from SQL Server with four kinds of view: customer tiles showing
' each customer's open order, customer-group filter buttons, a customer editing list and a
' group-name editing list. The init routines build the controls, and most refresh routines reuse
' controls by position. They create only the missing ones and hide the surplus, so a refresh
' expects its matching init to have filled the same panel first. Clicks go to BtnClick, with
' routing data packed into Tag strings such as "flpDesk:..." or "CusGroupSelect:...". The shared
' initDeskSql text is rewritten by refreshDesk and read again by initDesk.
Imports System.Data.SqlClient

Public Class ClassCustomer

    ''' <summary>
    ''' Shared query for the tile views, one row per customer and open order. The LEFT OUTER JOIN
    ''' keeps customers with no open order, whose order columns come back null. A customer with two
    ''' open orders yields two rows. {0} puts busy tiles first when the OrderbyBusyDesk setting is
    ''' on, and {1} holds an extra filter. Ordering by LEN before the ID puts "2" ahead of "10".
    ''' refreshDesk replaces this text, so later initDesk calls reuse the last refresh's filter.
    ''' </summary>
    Public Shared initDeskSql As String = String.Format("SELECT   Customers.CompanyName, Customers.CustomerID, Customers.Phone, derivedtbl_1.Status, derivedtbl_1.OrderID, 
                derivedtbl_1.RequiredDate, derivedtbl_1.ShipType, derivedtbl_1.SubTotal,derivedtbl_1.ShipCustomerID,Customers.Color  
FROM      Customers LEFT OUTER JOIN
                    (SELECT  CustomerID, [Status], OrderID, RequiredDate, ShipType, SubTotal, ShipCustomerID 
                     FROM      Orders
                     WHERE   ([Status] <> N'注销') and ([Status] <> N'已结账')) AS derivedtbl_1 ON Customers.CustomerID = derivedtbl_1.CustomerID {1}
ORDER BY {0}  CusGroup,LEN(Customers.CustomerID), Customers.CustomerID ", IIf(My.Settings.OrderbyBusyDesk, "derivedtbl_1.Status DESC,", ""), selectCusGroup)
    ''' <summary>
    ''' Appends one new UcDesk tile per query row to the panel without clearing it first, so the
    ''' panel is expected to be empty; refreshDesk later reuses these tiles by index.
    ''' </summary>
    Shared Sub initDesk(flpApp As FlowLayoutPanel)

        ' Layout is suspended so that adding many tiles causes one relayout at ResumeLayout rather
        ' than one per tile.
        flpApp.SuspendLayout()
        Dim comm As New SqlCommand
        Dim reader As SqlDataReader
        Dim db As New SqlClient.SqlConnection(ConnectionString)
        ' Running index that names each tile "flpDesk0", "flpDesk1", and so on, matching the
        ' positions refreshDesk reuses.
        Dim idDeskctrl = 0

        Try
            db.Open()
            comm.Connection = db

            comm.CommandText = initDeskSql

            reader = comm.ExecuteReader()

            While reader.Read()
                Dim ucdesk As New UcDesk
                ucdesk.Name = "flpDesk" & idDeskctrl

                ' Two status values get their own colours; any other status, including the null
                ' status of a customer with no open order, falls to WhiteSmoke.
                Select Case reader("Status").ToString
                    Case "结账中"
                        ucdesk.BackColor = Color.LightYellow
                    Case "服务中"
                        ucdesk.BackColor = Color.White
                    Case Else
                        ucdesk.BackColor = Color.WhiteSmoke
                End Select

                ' A null ShipCustomerID reads as an empty string through ToString, so only a
                ' non-empty value adds the "* " marker before the company name.
                ucdesk.ProductName.Text = IIf(reader("ShipCustomerID") IsNot Nothing AndAlso _
                reader("ShipCustomerID").ToString.Length <> 0, "* ", "") & reader("CompanyName").ToString
                ucdesk.ProductName2.Text = reader("Status").ToString
                ' The status text is shown as stored and is only replaced for the "en" and "es"
                ' settings; other languages, or other status values, keep the database text.
                Select Case My.Settings.Language
                    Case "en"
                        Select Case reader("Status").ToString
                            Case "结账中"
                                ucdesk.ProductName2.Text = "Checking"
                            Case "服务中"
                                ucdesk.ProductName2.Text = "In service"

                        End Select
                    Case "es"
                        Select Case reader("Status").ToString
                            Case "结账中"
                                ucdesk.ProductName2.Text = "Comprobando"
                            Case "服务中"
                                ucdesk.ProductName2.Text = "En servicio"
                        End Select
                End Select

                ' Shows the subtotal only when it parses as a number and is not zero; for example
                ' 12.5 becomes "12.50 €", while null or 0 leaves the label blank.
                If IsNumeric(reader("SubTotal").ToString) AndAlso reader("SubTotal").ToString <> 0 Then

                    ucdesk.UnitPrice.Text = FormatNumber(reader("SubTotal").ToString, 2) & " €"
                Else
                    ucdesk.UnitPrice.Text = ""
                End If
                ' The tag packs customer ID, order ID and company name into one colon-separated
                ' string; the order ID part is empty when the customer has no open order.
                ucdesk.ProductName.Tag = "flpDesk:" & reader("CustomerID").ToString & ":" & reader("OrderID").ToString & ":" & reader("CompanyName").ToString
                ' All three labels share the same tag, so a click on any part of the tile gives
                ' BtnClick the same routing data.
                ucdesk.ProductName2.Tag = ucdesk.ProductName.Tag
                ucdesk.UnitPrice.Tag = ucdesk.ProductName.Tag

                AddHandler ucdesk.ProductName.MouseClick, AddressOf BtnClick
                AddHandler ucdesk.ProductName2.MouseClick, AddressOf BtnClick
                AddHandler ucdesk.UnitPrice.MouseClick, AddressOf BtnClick
                flpApp.Controls.Add(ucdesk)
                ' Focus handlers are wired here but not in refreshDesk's path for reused tiles,
                ' since those already carry them from when they were created.
                AddHandler ucdesk.LostFocus, AddressOf BtnLostFocus
                AddHandler ucdesk.GotFocus, AddressOf BtnGotFocus


                idDeskctrl += 1
            End While

            reader.Close()

            db.Close()

        Catch ex As Exception
            ' Any database or reader failure is shown to the user and stops filling, leaving the
            ' tiles added so far in place.
            MsgBox(ex.Message)

        Finally
            db.Close()
        End Try
        flpApp.ResumeLayout()
    End Sub
    ''' <summary>
    ''' Reuses existing tiles by position and creates only those missing, which avoids rebuilding
    ''' the panel and keeps each reused tile's handlers wired once. wheresql is placed in the {1}
    ''' slot.
    ''' </summary>
    Shared Sub refreshDesk(flpApp As FlowLayoutPanel, Optional wheresql As String = "")

        flpApp.SuspendLayout()

        ' Rebuilds the shared query with the caller's filter and stores it back into initDeskSql,
        ' so the filter stays in effect for later initDesk calls.
        initDeskSql = String.Format("SELECT   Customers.CompanyName, Customers.CustomerID, Customers.Phone, derivedtbl_1.Status, derivedtbl_1.OrderID, 
                derivedtbl_1.RequiredDate, derivedtbl_1.ShipType, derivedtbl_1.SubTotal,derivedtbl_1.ShipCustomerID,Customers.Color  
FROM      Customers LEFT OUTER JOIN
                    (SELECT  CustomerID, [Status], OrderID, RequiredDate, ShipType, SubTotal, ShipCustomerID 
                     FROM      Orders
                     WHERE   ([Status] <> N'注销') and ([Status] <> N'已结账')) AS derivedtbl_1 ON Customers.CustomerID = derivedtbl_1.CustomerID {1}
ORDER BY {0}  CusGroup,LEN(Customers.CustomerID), Customers.CustomerID ", IIf(My.Settings.OrderbyBusyDesk, "derivedtbl_1.Status DESC,", ""), wheresql)

        Dim comm As New SqlCommand
        Dim reader As SqlDataReader
        Dim db As New SqlClient.SqlConnection(ConnectionString)
        Dim idDeskctrl = 0

        Try
            db.Open()
            comm.Connection = db

            comm.CommandText = initDeskSql
            reader = comm.ExecuteReader()

            While reader.Read()
                Dim ucdesk As UcDesk = Nothing
                Dim addUcdesk As Boolean = False

                ' Controls.Item throws when idDeskctrl is past the last control; the empty Catch
                ' turns that into "ucdesk stays Nothing", which signals a new tile is needed.
                Try
                    ucdesk = flpApp.Controls.Item(idDeskctrl)
                    ucdesk.Visible = True
                Catch ex As Exception

                End Try
                ' Handlers are attached only to freshly created tiles; attaching them to reused
                ' tiles would make each click fire BtnClick more than once.
                If ucdesk Is Nothing Then
                    addUcdesk = True
                    ucdesk = New UcDesk
                    ucdesk.Name = "flpDesk" & idDeskctrl
                    AddHandler ucdesk.ProductName.MouseClick, AddressOf BtnClick
                    AddHandler ucdesk.ProductName2.MouseClick, AddressOf BtnClick
                    AddHandler ucdesk.UnitPrice.MouseClick, AddressOf BtnClick
                    AddHandler ucdesk.LostFocus, AddressOf BtnLostFocus
                    AddHandler ucdesk.GotFocus, AddressOf BtnGotFocus

                End If
                ' A customer colour overrides the status colour unless it is empty or "White";
                ' otherwise the text is parsed as an HTML colour name or hex value.
                If reader("Color").ToString.Length = 0 OrElse reader("Color").ToString = "White" Then
                    Select Case reader("Status").ToString
                        Case "结账中"
                            ucdesk.BackColor = Color.LightYellow
                        Case "服务中"
                            ucdesk.BackColor = Color.White
                        Case Else
                            ucdesk.BackColor = Color.WhiteSmoke
                    End Select
                Else
                    ucdesk.BackColor = System.Drawing.ColorTranslator.FromHtml(reader("Color").ToString)
                End If

                ucdesk.ProductName2.Text = reader("Status").ToString
                Select Case My.Settings.Language
                    Case "en"
                        Select Case reader("Status").ToString
                            Case "结账中"
                                ucdesk.ProductName2.Text = "Checking"
                            Case "服务中"
                                ucdesk.ProductName2.Text = "In service"

                        End Select
                    Case "es"
                        Select Case reader("Status").ToString
                            Case "结账中"
                                ucdesk.ProductName2.Text = "Comprobando"
                            Case "服务中"
                                ucdesk.ProductName2.Text = "En servicio"
                        End Select
                End Select
                ucdesk.ProductName.Text = IIf(reader("ShipCustomerID") IsNot Nothing AndAlso _
                reader("ShipCustomerID").ToString.Length <> 0, "* ", "") & reader("CompanyName").ToString
                If IsNumeric(reader("SubTotal").ToString) AndAlso reader("SubTotal").ToString <> 0 Then

                    ucdesk.UnitPrice.Text = FormatNumber(reader("SubTotal").ToString, 2) & " €"
                Else
                    ucdesk.UnitPrice.Text = ""
                End If
                ucdesk.ProductName.Tag = "flpDesk:" & reader("CustomerID").ToString & ":" & reader("OrderID").ToString & ":" & reader("CompanyName").ToString
                ucdesk.ProductName2.Tag = ucdesk.ProductName.Tag
                ucdesk.UnitPrice.Tag = ucdesk.ProductName.Tag
                ' New tiles are appended at the end, which is exactly index idDeskctrl, keeping
                ' the position-to-row mapping for the next refresh.
                If addUcdesk Then
                    flpApp.Controls.Add(ucdesk)
                End If
                idDeskctrl += 1
            End While

            reader.Close()

            db.Close()

        Catch ex As Exception

            MsgBox(ex.Message)
        End Try
        Try

            ' Hides tiles left over from a longer earlier result; for example with 10 tiles and 7
            ' rows, indices 7 to 9 are hidden and blanked.
            For i = idDeskctrl To flpApp.Controls.Count - 1
                ' Failures on a single leftover control are ignored so the rest can still be
                ' hidden.
                Try
                    Dim ctrl = CType(flpApp.Controls.Item(i), UcDesk)
                    ctrl.Visible = False
                    ctrl.Tag = Nothing
                    If ctrl IsNot Nothing Then
                        ctrl.Name = "flpDesk" & i
                        ctrl.ProductName.Text = ""
                        ctrl.UnitPrice.Text = ""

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
    ''' Clears the panel and rebuilds the group bar: position 0 is the all-groups button, followed
    ''' by blank slots that refreshCusGroup fills.
    ''' </summary>
    Shared Sub initCusGroup(flpApp As FlowLayoutPanel)
        flpApp.SuspendLayout()
        flpApp.Controls.Clear()

        Dim ctrl = New UcCusGroup
        ctrl.btnCusGroup.Text = "TODOS"
        ctrl.Name = "UcCusGroup" & "0"
        ' The "All" value in the tag marks the button that removes the group filter.
        ctrl.btnCusGroup.Tag = "CusGroupSelect:" & "All"
        AddHandler ctrl.btnCusGroup.Click, AddressOf BtnClick
        flpApp.Controls.Add(ctrl)


        Try
            ' Counts distinct customer groups, skipping groups with an empty name and the one
            ' special name also filtered out in refreshCusGroup.
            Dim n = SQL_quiry1("select count(*) from (
SELECT    Customers.CusGroup
FROM      Customers LEFT OUTER JOIN
                CusGroupName ON Customers.CusGroup = CusGroupName.CusGroupID
WHERE   (CusGroupName.CusGroupname <> N'') AND (CusGroupName.CusGroupname <> N'隐藏')
GROUP BY Customers.CusGroup ) as a", True)

            ' Falls back to 6 groups when the count cannot be read as a number.
            If Not IsNumeric(n) Then
                n = 6
            End If
            ' Creates n+1 blank slots, one more than the counted groups; for example 4 groups give
            ' the all button plus 5 slots, 6 controls in total.
            For i As Integer = 1 To n + 1

                ctrl = New UcCusGroup
                ctrl.btnCusGroup.Text = ""
                ctrl.Name = "UcCusGroup" & i
                AddHandler ctrl.btnCusGroup.Click, AddressOf BtnClick
                flpApp.Controls.Add(ctrl)

            Next


        Catch ex As Exception
            MsgBox(ex.Message)

        End Try

        flpApp.ResumeLayout()

    End Sub
    ''' <summary>
    ''' Fills the group buttons from position 1 onward, keeping position 0 as the all-groups button
    ''' built by initCusGroup, and hides any slots left over.
    ''' </summary>
    Shared Sub refreshCusGroup(flpApp As FlowLayoutPanel)
        flpApp.SuspendLayout()


        Dim i = 1
        ' Builds each group's label from its name, or its number when no name exists, with a "2:"
        ' prefix when UsePrice2 is set to a non-zero value.
        Dim Sql = "SELECT  case when CusGroupName.UsePrice2 is null or CusGroupName.UsePrice2=0 then '' else '2:' end +  CASE WHEN CusGroupName.CusGroupname IS NULL THEN CONVERT(nvarchar(MAX), Customers.CusGroup) 
                ELSE CusGroupName.CusGroupname END AS CusGroupname, Customers.CusGroup 
FROM      Customers LEFT OUTER JOIN
                CusGroupName ON Customers.CusGroup = CusGroupName.CusGroupID
WHERE   (CusGroupName.CusGroupname <> N'') AND (CusGroupName.CusGroupname <> N'隐藏')
GROUP BY Customers.CusGroup, CusGroupName.CusGroupname, CusGroupName.UsePrice2
ORDER BY Customers.CusGroup"
        Dim comm As New SqlCommand
        Dim reader As SqlDataReader
        Dim db As New SqlClient.SqlConnection(ConnectionString)

        Try
            db.Open()
            comm.Connection = db

            comm.CommandText = Sql
            reader = comm.ExecuteReader()


            While reader.Read()
                Dim addctrl = False
                Dim ctrl As UcCusGroup = Nothing

                Try
                    ' An out-of-range index throws and leaves ctrl as Nothing, which triggers
                    ' creating a new slot below.
                    ctrl = flpApp.Controls.Item(i)
                    ctrl.Visible = True
                Catch ex As Exception

                End Try

                If ctrl Is Nothing Then
                    ctrl = New UcCusGroup
                    addctrl = True
                    ctrl.Name = "UcCusGroup" & i
                    AddHandler ctrl.btnCusGroup.Click, AddressOf BtnClick

                End If
                ctrl.btnCusGroup.Text = reader("CusGroupname").ToString
                ' The tag carries the group ID that BtnClick receives when the button is pressed.
                ctrl.btnCusGroup.Tag = "CusGroupSelect:" & reader("CusGroup").ToString
                If addctrl Then
                    flpApp.Controls.Add(ctrl)
                End If
                i += 1

            End While

            reader.Close()

            db.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        Try

            ' Hides slots beyond the last group; for example 3 groups fill slots 1 to 3, leave i
            ' at 4, and hide slots from 4 upward.
            For j = i To flpApp.Controls.Count - 1
                Try
                    Dim ctrl = CType(flpApp.Controls.Item(j), UcCusGroup)
                    ctrl.btnCusGroup.Tag = Nothing
                    ctrl.Tag = Nothing
                    If ctrl IsNot Nothing Then
                        ctrl.Visible = False
                        ctrl.btnCusGroup.Text = ""
                        ctrl.Name = "UcCusGroup" & i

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
    ''' Clears the panel and builds the customer editor: a search box at position 0, then blank
    ''' editor rows that refreshCustomerEdit fills.
    ''' </summary>
    Shared Sub initCustomerEdit(flpApp As FlowLayoutPanel)

        flpApp.SuspendLayout()
        flpApp.Controls.Clear()

        Dim ctrlserch = New UcSerch
        ctrlserch.type = "CustomerSerch"
        ctrlserch.Name = "UcSerch" & "CustomerSerch"
        ' The search box spans the panel width minus a 30-unit margin, with both the margin and
        ' the height scaled by dpirate.
        ctrlserch.Width = flpApp.Width - 30 * dpirate
        ctrlserch.Height = 43 * dpirate

        flpApp.Controls.Add(ctrlserch)


        Try
            ' CInt throws when the count cannot be read as a number, which lands in the Catch and
            ' leaves only the search box.
            Dim n = CInt(SQL_quiry1("SELECT count(*) FROM Customers", True))
            ' The loop runs from 0 to n inclusive, giving one row per customer plus one; for
            ' example 40 customers give 41 rows. refreshCustomerEdit turns the first row into the
            ' add row.
            For i = 0 To n

                Dim ctrl = New UcCustomerEdit
                ctrl.EditCustomerID = ""
                ctrl.CustomerID.Text = ""
                ctrl.CompanyName.Text = ""
                ctrl.City.Text = ""
                ctrl.Address.Text = ""
                ctrl.PostalCode.Text = ""
                ctrl.Phone.Text = ""
                ctrl.Name = "UcCustomerEdit" & i
                ctrl.CheckBoxDel.Checked = False
                ctrl.CheckBoxDel.Visible = False
                AddHandler ctrl.btnAdd.Click, AddressOf BtnClick
                AddHandler ctrl.btnSelect.Click, AddressOf BtnClick
                flpApp.Controls.Add(ctrl)

            Next


        Catch ex As Exception
            MsgBox(ex.Message)

        End Try

        flpApp.ResumeLayout()

    End Sub

    ''' <summary>
    ''' Requires the layout from initCustomerEdit: position 0 must be the search box and position 1
    ''' becomes the blank "add customer" row. The following positions show customers matching the
    ''' search text or, when there is no search, the group.
    ''' </summary>
    Shared Sub refreshCustomerEdit(flpApp As FlowLayoutPanel, Optional serch As String = "", Optional CusGroupID As String = "")
        flpApp.SuspendLayout()

        Dim ctrlserch As UcSerch = New UcSerch
        ' CType throws here if position 0 is not a UcSerch; this line sits outside any Try, so the
        ' caller would see the exception.
        ctrlserch = CType(flpApp.Controls.Item(0), UcSerch)
        ctrlserch.Width = flpApp.Width - 30 * dpirate

        Dim i = 1
        Try
            ' Turns position 1 into an editable add row with empty fields and a suggested new ID.
            ' If anything here fails, i stays at 1 and customer rows begin at position 1 instead.
            Dim ctrl As UcCustomerEdit = flpApp.Controls.Item(i)
            ctrl.Name = "CustomerEditAdd"
            ctrl.CustomerID.ReadOnly = False
            ctrl.CompanyName.ReadOnly = ctrl.CustomerID.ReadOnly
            ctrl.Address.ReadOnly = ctrl.CustomerID.ReadOnly
            ctrl.City.ReadOnly = ctrl.CustomerID.ReadOnly
            ctrl.PostalCode.ReadOnly = ctrl.CustomerID.ReadOnly
            ctrl.Phone.ReadOnly = ctrl.CustomerID.ReadOnly
            ctrl.TextBoxCif.ReadOnly = ctrl.CustomerID.ReadOnly
            ctrl.btnAdd.Visible = True
            ctrl.btnSelect.Visible = False
            ctrl.btnSave.Visible = False
            ctrl.CheckBoxDel.Checked = False
            ctrl.CheckBoxDel.Visible = False

            ' Suggested new ID starts at the customer count plus one, e.g. 40 customers gives "41",
            ' and moves up past any ID already in use.
            Dim newCustomerID = SQL_quiry1("SELECT count(CustomerID)+1 FROM Customers", True)
            ' Each candidate is checked for an existing customer with that ID, and the loop stops
            ' at the first free one; a non-numeric count skips the loop and is shown as is.
            While IsNumeric(newCustomerID) AndAlso DORVOLIO.Restaurant.Startup.fsql.Select(Of DORVOLIO.Models.Restaurant.ResCustomersLite)().Where(Function(a) a.CustomerID = newCustomerID).Count() > 0
                newCustomerID = CInt(newCustomerID) + 1
            End While
            ctrl.CustomerID.Text = newCustomerID
            ctrl.CompanyName.Text = ""
            ctrl.Address.Text = ""
            ctrl.City.Text = ""
            ctrl.PostalCode.Text = ""
            ctrl.Phone.Text = ""
            ctrl.TextBoxCif.Text = ""
            ctrl.btnAdd.Tag = "CustomerAdd:" & "Add"
            ctrl.CategoryID.Enabled = True

            Try
                Dim selectSQL = "SELECT [CusGroupID] ,[CusGroupname]  FROM  [CusGroupName] ORDER BY CusGroupID"

                ' Binds the group list to the add row's combo box so a new customer can be given a
                ' group; failures here are ignored and leave the rest of the add row set up.
                Dim dt As DataTable = GetData(selectSQL)

                ctrl.CategoryID.DataSource = dt
                ctrl.CheckBoxDel.Checked = False
                ctrl.CheckBoxDel.Visible = False

                ctrl.CategoryID.DisplayMember = "CusGroupname"
                ctrl.CategoryID.ValueMember = "CusGroupID"

                ' Preselects the group currently being filtered on, so a customer added from a
                ' group view defaults to that group.
                If IsNumeric(CusGroupID) Then
                    ctrl.CategoryID.SelectedValue = CusGroupID
                End If
            Catch ex As Exception

            End Try

            i += 1

        Catch ex As Exception

        End Try
        ' The group filter is used only when CusGroupID is numeric, and the search branch below
        ' takes precedence over it.
        Dim wheresql = String.Format(" where Customers.CusGroup ={0} ", CusGroupID)
        If Not IsNumeric(CusGroupID) Then
            wheresql = ""
        End If
        Dim Sql As String = "SELECT   Customers.CustomerID, Customers.CompanyName, Customers.Address, Customers.City, Customers.PostalCode, 
                Customers.Phone, Customers.CusGroup, Customers.TaxNumber, CusGroupName.CusGroupname,Customers.Color 
FROM      Customers LEFT OUTER JOIN
                CusGroupName ON Customers.CusGroup = CusGroupName.CusGroupID "

        If serch.Length > 0 Then
            ' Search text is passed as the @serch parameter and matched as a substring in the ID,
            ' address, company name or phone columns.
            Sql += " where Customers.CustomerID like '%' + @serch + '%' or Customers.Address like '%' + @serch + '%' or Customers.CompanyName like '%' + @serch + '%' or Customers.Phone like '%' + @serch + '%' "
        Else
            If wheresql.Length > 0 Then
                Sql += wheresql
            End If
        End If

        Sql += " ORDER BY LEN(Customers.CustomerID), Customers.CustomerID"


        Dim comm As New SqlCommand
        Dim reader As SqlDataReader
        Dim db As New SqlClient.SqlConnection(ConnectionString)
        Try
            db.Open()
            comm.Connection = db

            comm.CommandText = Sql
            ' The parameter is added even when the query has no @serch placeholder, which happens
            ' when no search text was given.
            comm.Parameters.AddWithValue("@serch", serch)
            reader = comm.ExecuteReader()


            While reader.Read()
                Dim addCtrl = False
                Dim ctrl As UcCustomerEdit = Nothing
                Try
                    ctrl = flpApp.Controls.Item(i)
                    ctrl.Visible = True
                Catch ex As Exception

                End Try
                ' New rows only get a btnSelect handler; the add button is handled through the add
                ' row at position 1.
                If ctrl Is Nothing Then
                    ctrl = New UcCustomerEdit
                    addCtrl = True
                    ctrl.Name = "UcCtrl" & i
                    AddHandler ctrl.btnSelect.Click, AddressOf BtnClick

                End If
                ctrl.EditCustomerID = reader("CustomerID").ToString
                ctrl.CustomerID.Text = reader("CustomerID").ToString
                ctrl.CompanyName.Text = reader("CompanyName").ToString
                ctrl.City.Text = reader("City").ToString
                ctrl.Address.Text = reader("Address").ToString
                ctrl.PostalCode.Text = reader("PostalCode").ToString
                ctrl.Phone.Text = reader("Phone").ToString
                ctrl.CheckBoxDel.Checked = False
                ctrl.CheckBoxDel.Visible = False
                ctrl.CusGroupID = reader("CusGroup").ToString
                ctrl.CategoryID.Text = reader("CusGroupname").ToString
                ctrl.TextBoxCif.Text = reader("TaxNumber").ToString
                ' The select button's tag carries the customer ID for BtnClick.
                ctrl.btnSelect.Tag = "CustomerSelect:" & reader("CustomerID").ToString

                ' An empty colour shows white; any other value is parsed as an HTML colour name or
                ' hex value.
                If reader("Color").ToString.Length = 0 Then
                    ctrl.lbColor.BackColor = Color.White
                Else
                    ctrl.lbColor.BackColor = System.Drawing.ColorTranslator.FromHtml(reader("Color").ToString)
                End If
                If addCtrl Then
                    flpApp.Controls.Add(ctrl)
                End If
                i += 1
            End While

            reader.Close()

            db.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
        Finally
            db.Close()
        End Try

        Try

            ' Hides and blanks rows beyond the last result so a shorter search does not leave
            ' stale customers visible.
            For j = i To flpApp.Controls.Count - 1
                Try
                    Dim ctrl = CType(flpApp.Controls.Item(j), UcCustomerEdit)
                    ctrl.btnSelect.Tag = Nothing
                    ctrl.Tag = Nothing
                    If ctrl IsNot Nothing Then
                        ctrl.Visible = False
                        ctrl.EditCustomerID = ""
                        ctrl.CustomerID.Text = ""
                        ctrl.CompanyName.Text = ""
                        ctrl.City.Text = ""
                        ctrl.Address.Text = ""
                        ctrl.PostalCode.Text = ""
                        ctrl.Phone.Text = ""
                        ctrl.TextBoxCif.Text = ""
                        ctrl.Name = "UcCustomerEdit" & i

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
    ''' Rebuilds the group-name editor from scratch: one row per group in ID order, followed by a
    ''' final row for adding a new group.
    ''' </summary>
    Shared Sub loadCusGroupNameEdit(flpApp As FlowLayoutPanel)

        flpApp.SuspendLayout()
        flpApp.Controls.Clear()
        ' A null UsePrice2 is turned into 0 in SQL so that CBool below always gets a number.
        Dim sql As String = "SELECT [CusGroupID] ,[CusGroupname],case when UsePrice2 is null then 0 else UsePrice2 end as UsePrice2  FROM  [CusGroupName] ORDER BY CusGroupID"
        Dim comm As New SqlCommand
        Dim reader As SqlDataReader
        Dim db As New SqlClient.SqlConnection(ConnectionString)
        Try
            db.Open()
            comm.Connection = db

            comm.CommandText = sql
            reader = comm.ExecuteReader()


            While reader.Read()
                Dim ctrl = New UcCusGroupName
                ctrl.CusGroupNameID = reader("CusGroupID").ToString

                ' Rows are named by group ID rather than position, since this view is rebuilt
                ' rather than reused by index.
                ctrl.Name = "UcCusGroupNameEdit" & reader("CusGroupID").ToString
                ctrl.LabelCusGroupName.Text = reader("CusGroupname").ToString
                ctrl.CusGroupName.Text = reader("CusGroupname").ToString
                ' Clicking the label sends the same "CusGroupSelect:" tag used by the group bar.
                ctrl.LabelCusGroupName.Tag = "CusGroupSelect:" & reader("CusGroupID").ToString
                ctrl.CheckBoxUsePrice2.Checked = CBool(reader("UsePrice2"))
                AddHandler ctrl.LabelCusGroupName.MouseClick, AddressOf BtnClick
                flpApp.Controls.Add(ctrl)

            End While

            reader.Close()

            db.Close()

        Catch ex As Exception
        End Try
        ' The add row shows only the add button, hiding the save button and the group label.
        Dim ctrlAdd = New UcCusGroupName
        ctrlAdd.btnAdd.Visible = True

        ctrlAdd.btnAdd.Tag = "CusGroupNameAdd:" & "Add"


        ctrlAdd.btnSave.Visible = False
        ctrlAdd.LabelCusGroupName.Visible = False
        AddHandler ctrlAdd.btnAdd.Click, AddressOf BtnClick
        flpApp.Controls.Add(ctrlAdd)

        flpApp.ResumeLayout()

    End Sub


End Class
