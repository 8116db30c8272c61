' Shared state and helpers behind the restaurant point-of-sale screens: global value and settings
' objects, single reusable user-control instances, focus tracking for the on-screen keyboard, a
' one-value SQL runner with JSON-function rewriting, DataTable loading with column renaming,
' runtime re-localization, a licence check and the central button dispatcher. A button's Tag such
' as "Function:arg1:arg2" flows through BtnClick and the string BtnClickII into the enum
' BtnClickII. That dispatcher reads the current order id from G, runs SQL through SQL_quiry1 and
' refreshes controls on FormRes. G, S, Focus_Ctrl and the Uc* instances are module-wide state that
' every method here shares.
Imports System.Data.SqlClient
Imports System.ComponentModel
Imports System.Data
Imports System.IO
Imports System.Threading
Imports DORVOLIO
Imports DORVOLIO.EnumsRes
Imports DORVOLIO.Restaurant
Imports DORVOLIO.Restaurant.Rservice
Imports Microsoft.VisualBasic
Imports DORVOLIO.Models.Restaurant
Imports FreeSql

Module ModuleMain
    ''' <summary>
    ''' Built once when the module is first used and shared by all code. Members read here include
    ''' ConPublic, Global_LastOrderID (the current order), Global_RePrintOrderID, the desk filter
    ''' fields and ToolsbarWidth.
    ''' </summary>
    Public G As DORVOLIO.Models.Restaurant.GlobalValues = DORVOLIO.Models.Restaurant.GlobalValues.Create("G")
    Public S As DORVOLIO.Models.Restaurant.GlobalSettings = DORVOLIO.Models.Restaurant.GlobalSettings.Create(Nothing, "S")
    ''' <summary>
    ''' These four controls are created once and reused. Before showing one, BtnClickII sets its
    ''' fields (for example Pay_OrderID and the timers on UcPay1) rather than building a new
    ''' instance.
    ''' </summary>
    Public UcPay1 As UcPay = New UcPay
    Public UcInvoiceInfo1 As UcInvoiceInfo = New UcInvoiceInfo
    Public UcLog1 As UcLog = New UcLog
    Public UcOrderDetailsRemark1 As UcOrderDetailsRemark = New UcOrderDetailsRemark

    ''' <summary>
    ''' Holds the last editable control that got focus or a mouse click, as recorded by
    ''' Focus_Ctrl_GotFocus and Focus_Ctrl_MouseClick.
    ''' </summary>
    Public Focus_Ctrl As Control
    ''' <summary>
    ''' The sender is used late-bound, so any sender without a BackColor property fails at run time.
    ''' Pair this handler with BtnLostFocus so the highlight is cleared again.
    ''' </summary>
    Public Sub BtnGotFocus(ByVal sender As Object, ByVal e As EventArgs)
        sender.BackColor = Color.Tomato
    End Sub
    Public Sub BtnLostFocus(ByVal sender As Object, ByVal e As EventArgs)
        sender.BackColor = Color.White
    End Sub

#Region "button_click"
    ''' <summary>
    ''' Buttons with no Tag are ignored. Otherwise the Tag text is dispatched as a colon-separated
    ''' command.
    ''' </summary>
    Public Sub BtnClick(ByVal sender As Object, ByVal e As EventArgs)
        If sender.Tag IsNot Nothing Then
            BtnClickII(sender.Tag.ToString)
        End If
    End Sub
    Public Sub BtnClickII(ByVal Tags As String)
        ' Example: the Tag "flpDesk:12:345:T5" splits into {"flpDesk","12","345","T5"}. Element 0
        ' picks the enum value, and the whole array, element 0 included, is passed on, so command
        ' arguments start at index 1.
        Dim arr() As String = Tags.Split(":"c)
        Dim 按钮功能 As EnumsRes.BtnFunction = EnumsTools.ToBtnEnum(arr(0))
        BtnClickII(按钮功能, arr)
    End Sub
#End Region

#Region "窗体事件"

    ''' <summary>
    ''' Returns Nothing when the tag is not numeric, so refreshMenuEdit receives no category filter.
    ''' A tag such as "7" gives category 7.
    ''' </summary>
    Private Function CheckCategoryID(ByVal tag As String) As Integer?
        Dim pkCategory As Integer?
        pkCategory = Nothing
        If DORVOLIO.Restaurant.Rservice.IsNumeric(tag) Then
            pkCategory = tag.ToString.ToInt
        End If

        Return pkCategory
    End Function

    ''' <summary>
    ''' Walks the control tree recursively. Text-entry controls get the focus and click handlers,
    ''' and any container is searched further. Input types are tested first, so a matching input
    ''' control is never descended into. Each call subscribes the handlers again, so call it once
    ''' per control tree.
    ''' </summary>
    Public Sub ForeachPanelControls(ByVal Controls1 As Control) '遍历现有的窗体控件
        For Each c As Control In Controls1.Controls
            If TypeOf c Is TextBox OrElse
                TypeOf c Is NumericUpDown OrElse
                TypeOf c Is ComboBox OrElse TypeOf c Is RichTextBox Then
                AddHandler c.GotFocus, AddressOf Focus_Ctrl_GotFocus
                AddHandler c.MouseClick, AddressOf Focus_Ctrl_MouseClick
            ElseIf TypeOf c Is SplitContainer OrElse TypeOf c Is SplitterPanel OrElse TypeOf c Is GroupBox OrElse c.HasChildren Then '容器且可能包含子元素
                ForeachPanelControls(c)
            End If
        Next
    End Sub
    ''' <summary>
    ''' When the AutoKB setting is on, panel 2 of the main split container is expanded and the
    ''' keyboard's input box is cleared, so typing starts fresh for the newly focused control.
    ''' </summary>
    Public Sub Focus_Ctrl_GotFocus(sender As Object, e As EventArgs)
        Focus_Ctrl = sender
        If My.Settings.AutoKB Then
            FormRes.SplitContainerMain.Panel2Collapsed = False
            FormRes.UcKeyboard1.TextBoxInput.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' Focus does not change when an already focused control is clicked again, so this click
    ''' handler repeats the same steps to reopen the panel in that case.
    ''' </summary>
    Public Sub Focus_Ctrl_MouseClick(sender As Object, e As EventArgs)
        Focus_Ctrl = sender
        If My.Settings.AutoKB Then
            FormRes.SplitContainerMain.Panel2Collapsed = False
            FormRes.UcKeyboard1.TextBoxInput.Text = ""
        End If
    End Sub
#End Region

    ''' <summary>
    ''' Only the EnumsRes.ExecSQLs.结账 case is handled, and any other value does nothing. That case
    ''' archives the day, then empties the order tables while keeping the id counters.
    ''' </summary>
    Public Sub ExecSQL(ByVal caseStr As ExecSQLs)
        Dim svc1 As New Rservice
        Select Case caseStr
            Case EnumsRes.ExecSQLs.结账
                Dim sqlstra = ""

                ' Nothing is changed while any order is still unfinished. The dialog is shown and
                ' the method exits before the archive or the deletes.
                Dim total = svc1.OrderUnFinishCount
                If total > 0 Then
                    Dialog1.LabelInfo.Text = "请先把餐台账单先处理完毕！"
                    Dialog1.ShowDialog()
                    Dialog1.Dispose()
                    Exit Sub
                End If

                ' The archive runs before the deletes so the history report still holds the orders
                ' that are about to be removed.
                svc1.存入历史报表()

                Dim seedValues As String = SQL_quiry1("SELECT   cast(derivedtbl_1.FacturaID as nvarchar(max)) + ',' + " &
                                  " cast(derivedtbl_2.AlbaranID as nvarchar(max)) + ',' + " &
                                  " cast(derivedtbl_3.OrderID as nvarchar(max)) + ',1' " & vbCrLf &
                                  "FROM      (SELECT  case when MAX(FacturaID) is null then 0 else MAX(FacturaID) end  AS FacturaID  FROM Orders) AS derivedtbl_1 CROSS JOIN" & vbCrLf &
                                  "          (SELECT  case when MAX(AlbaranID) is null then 0 else MAX(AlbaranID) end  AS AlbaranID  FROM Orders) AS derivedtbl_2 CROSS JOIN" & vbCrLf &
                                  "          (SELECT  case when MAX(OrderID)   is null then 0 else MAX(OrderID)   end  AS OrderID    FROM Orders) AS derivedtbl_3"
                                  )

                ' Orders and [Order Details] are both emptied with no condition, leaving only the
                ' seed row inserted next.
                sqlstra = "DELETE FROM Orders"
                SQL_quiry1(sqlstra)

                sqlstra = "delete from [Order Details]"
                SQL_quiry1(sqlstra)

                ' The seed row keeps the highest FacturaID, AlbaranID and OrderID. The later
                ' MAX(OrderID)+1 in the flpDesk case then goes on from the old numbering instead
                ' of restarting.
                SQL_quiry1($"INSERT INTO Orders  (FacturaID, AlbaranID, OrderID, TaxInclude) VALUES ({seedValues})")

                ' The log table is truncated only if it exists, so databases without it do not
                ' raise an error here.
                SQL_quiry1("if exists(select * from sysobjects where name= 'Sys_log_All')  TRUNCATE table Sys_log_All")
                ' Clears the current order so no button acts on an order that has just been
                ' deleted.
                G.Global_LastOrderID = ""

                ' Simulates a click on the history report button so that view reflects the newly
                ' archived data.
                FormRes.btnReportHistory.PerformClick()
        End Select
    End Sub
    ''' <summary>
    ''' Rnd returns a value in [0, 1), so the result is an integer from 0 to 255, usable as one
    ''' colour channel.
    ''' </summary>
    Public Function RandColor() As Integer
        RandColor = Int((256 * [Rnd]()) + 0)
    End Function
    ''' <summary>
    ''' Runs any SQL text with ExecuteScalar on a new connection that copies ConPublic's connection
    ''' string, and returns the first column of the first row as text. It returns "false" for empty
    ''' input or when the connection cannot be opened, "" for NULL or no rows (so plain UPDATE and
    ''' DELETE give ""), and a fixed prefix plus the exception message when the command fails.
    ''' Callers therefore check results with IsNumeric or Length.
    ''' </summary>
    Public Function SQL_quiry1(ByVal Sql_str As String) As String
        If Sql_str.Length = 0 Then Return ("false")
        ' The rewrite is triggered only when "fn_parsejson" occurs after the first character
        ' (IndexOf > 0), which is always the case inside a SELECT.
        If Sql_str.IndexOf("fn_parsejson") > 0 Then
            Sql_str = advJSON(Sql_str)
        End If

        Try
            Dim connection As New SqlConnection(G.ConPublic.ConnectionString)

            connection.Open()
            Try
                ' Opens the shared ConPublic if it is closed, even though the command below runs
                ' on its own local connection.
                If G.ConPublic.State = ConnectionState.Closed Then G.ConPublic.Open()
                Dim cmd As New SqlCommand()

                cmd.Connection = connection
                cmd.CommandTimeout = 600000

                cmd.CommandText = Sql_str
                cmd.CommandType = CommandType.Text
                Dim result As Object = ""
                ' ExecuteScalar returns Nothing when there is no row and DBNull for a NULL value.
                ' Both are mapped to "" below.
                result = cmd.ExecuteScalar

                If result Is DBNull.Value Then
                    result = ""
                Else
                    If Not result Is Nothing Then
                        result = result.ToString
                    Else
                        result = ""
                    End If
                End If

                Return (result.ToString)

            Catch ex As Exception
                Return ("错误" + ex.Message)
            Finally
                ' Runs on both the success and the error path, so each call releases its
                ' connection.
                connection.Close()
                connection.Dispose()

            End Try
        Catch ex As Exception
            ' Catches failures from building or opening the connection, which happen before the
            ' inner Try.
            Return "false"
        End Try
    End Function

    ''' <summary>
    ''' Uses the same gate as SQL_quiry1 but also reacts to JSON_VALUE. It returns the text as
    ''' given, or as rewritten by advJSON, without running it.
    ''' </summary>
    Public Function CheckadvJSON(ByVal Sql_str As String, Optional ByVal CheckHasChinese As Boolean = True) As String
        If Sql_str.IndexOf("fn_parsejson") > 0 OrElse Sql_str.IndexOf("JSON_VALUE") > 0 Then
            Sql_str = advJSON(Sql_str, CheckHasChinese)
        End If
        Return Sql_str
    End Function

    ''' <summary>
    ''' Probes the server by reading key EDG from a literal JSON object. If the probe returns "399",
    ''' built-in JSON_VALUE works, so "dbo.fn_parsejson(fjson, N'Price')" becomes "JSON_VALUE(fjson,
    ''' N'$.Price')". Any other value rewrites the opposite way. Only this exact spelling with the
    ''' fjson column is matched. Any exception, including a server that rejects JSON_VALUE, returns
    ''' the text unchanged.
    ''' </summary>
    Public Function advJSON(ByVal sqlstr1 As String, Optional ByVal CheckHasChinese As Boolean = True) As String
        Try
            ' When the check is on, text containing a CJK ideograph anywhere is returned untouched
            ' and no probe query runs.
            If CheckHasChinese Then If HasChinese(sqlstr1) Then Return (sqlstr1)
            If G.ConPublic.State = ConnectionState.Closed Then G.ConPublic.Open()
            Dim cmd As New SqlCommand()

            ' Unlike SQL_quiry1, the probe runs on the shared ConPublic connection itself.
            cmd.Connection = G.ConPublic
            cmd.CommandTimeout = 600000
            cmd.CommandText = "SELECT JSON_VALUE('{""EDG"":""399"",""EGG"":""28""}', '$.EDG')"
            cmd.CommandType = CommandType.Text
            Dim result As Object = ""
            Try
                result = cmd.ExecuteScalar
                ' On a server without JSON_VALUE the probe throws, so control goes to the empty
                ' Catch below rather than to the Else branch.
                If result.ToString = "399" Then
                    sqlstr1 = sqlstr1.Replace("dbo.fn_parsejson(fjson, N'", "JSON_VALUE(fjson, N'$.")
                    Return sqlstr1
                Else
                    sqlstr1 = sqlstr1.Replace("JSON_VALUE(fjson, N'$.", "dbo.fn_parsejson(fjson, N'")
                    Return sqlstr1
                End If
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try
        Return sqlstr1
    End Function

    ''' <summary>
    ''' Shape of the decrypted licence reply that checkVer deserializes. The code accepts it only
    ''' when type is numeric and ExpiredDate is after today.
    ''' </summary>
    Public Class Km800s
        Public Property type As String
        Public Property ExpiredDate As DateTime
    End Class

    ''' <summary>
    ''' True if any single character falls in U+4E00–U+9FA5, the main CJK Unified Ideographs range.
    ''' </summary>
    Public Function HasChinese(ByVal str As String) As Boolean
        Return System.Text.RegularExpressions.Regex.IsMatch(str, "[\u4e00-\u9fa5]")
    End Function

    ''' <summary>
    ''' Fills a table from the query using G.ConnectionString; the adapter opens and closes the
    ''' connection itself. Errors are swallowed, so a failed query returns an empty or partly filled
    ''' table, which then has its columns renamed by MethodTransTitle.
    ''' </summary>
    Public Function GetData(ByVal queryString As String) As DataTable
        Dim connectionString As String = G.ConPublic.ConnectionString
        Dim table As New DataTable()
        Try
            Dim connection As New SqlConnection(G.ConnectionString)
            Dim adapter As New SqlDataAdapter(queryString, connection)
            adapter.Fill(table)
            table = MethodTransTitle(table)
        Catch ex As Exception
        End Try
        Return table
    End Function
    ''' <summary>
    ''' Round-trips the object through JSON into a DataTable, so it works for a collection of flat
    ''' objects whose properties become columns. On failure it returns an empty table.
    ''' </summary>
    Public Function GetData(Of T)(ByVal obj As T) As DataTable
        Dim myTable As New DataTable
        Try
            myTable = Newtonsoft.Json.JsonConvert.DeserializeObject(Newtonsoft.Json.JsonConvert.SerializeObject(obj), GetType(DataTable))

            myTable = MethodTransTitle(myTable)

            Return myTable
        Catch ex As Exception
        End Try
        Return myTable
    End Function
    ''' <summary>
    ''' Each entry of ClassText.names has the form "source|display". Example: "Qty|Quantity" renames
    ''' an existing Qty column to Quantity. An entry without "|" renames the column to itself.
    ''' Entries whose column is absent are skipped, and a rename that throws (for example a name
    ''' clash) is ignored so the other entries still apply.
    ''' </summary>
    Public Function MethodTransTitle(ByVal Table As DataTable) As DataTable
        For Each col As String In ClassText.names
            Try
                Dim fields = col.Split("|"c)
                If Table.Columns(fields(0)) IsNot Nothing Then
                    Table.Columns(fields(0)).ColumnName = If(fields.Length > 1, fields(1), fields(0))
                End If
            Catch ex As Exception
            End Try
        Next
        Return Table
    End Function

#Region "万能中文"
    ''' <summary>
    ''' Reapplies the form's localized resources for the current UI culture. Each top-level control
    ''' is looked up by its Name, its children are handled recursively, and the form itself comes
    ''' last under the "$this" key.
    ''' </summary>
    Public Sub ApplyResource(ByVal MyForm As System.Windows.Forms.Form)
        Dim resources As New System.ComponentModel.ComponentResourceManager(MyForm.GetType)
        With MyForm
            For i As Integer = 0 To .Controls.Count - 1
                resources.ApplyResources(.Controls.Item(i), .Controls.Item(i).Name)
                autoControlMultiLanguage(.Controls.Item(i), MyForm)
            Next
        End With
        resources.ApplyResources(MyForm, "$this")
    End Sub

    ''' <summary>
    ''' Creates a resource manager for each level of nesting and descends until controls have no
    ''' children.
    ''' </summary>
    Private Sub autoControlMultiLanguage(ByVal iControl As Control, ByVal myForm As Form)
        Dim resources As New System.ComponentModel.ComponentResourceManager(myForm.GetType)
        For i As Integer = 0 To iControl.Controls.Count - 1
            resources.ApplyResources(iControl.Controls.Item(i), iControl.Controls.Item(i).Name)
            autoControlMultiLanguage(iControl.Controls.Item(i), myForm)
        Next
    End Sub
#End Region

    ''' <summary>
    ''' Each character comes from 4 bytes of the cryptographic generator read as a UInt32, reduced
    ''' modulo the 60-character alphabet. Example: a value of 125 gives index 125 mod 60 = 5, the
    ''' character "5".
    ''' </summary>
    Public Function RandomPassword(ByVal length As Integer) As String
        Dim strrandom As String = "0123456789ABCDENGHJKLMNPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz"

        Dim stradd As String = "" '被Length分截的字符串

        Dim Random1 As System.Security.Cryptography.RandomNumberGenerator = System.Security.Cryptography.RandomNumberGenerator.Create()
        Dim buffer(3) As Byte

        For i As Integer = 0 To length
            Random1.GetBytes(buffer)
            Dim rdm As Integer = CInt(BitConverter.ToUInt32(buffer, 0) Mod CUInt(strrandom.Length))
            '取随机数
            stradd = stradd & strrandom(rdm)
            '字符串拼接，加上随机取到的一个字符
        Next
        Return stradd
    End Function
    ''' <summary>
    ''' Goes to the debugger output only, with the time to microseconds. Debug.WriteLine calls are
    ''' dropped from builds without the DEBUG symbol.
    ''' </summary>
    Public Sub log(ByVal LogStr As String, Optional ByVal Tag As String = "")

        Debug.WriteLine($"{Now:HH:mm:ss.ffffff} : {LogStr} , {Tag} ")

    End Sub
    ''' <summary>
    ''' The parameter is used as a complete URL for a GET request, and the body is read with the
    ''' system default encoding. It returns "F" when no network is available or the body is empty,
    ''' "WebF" on any exception, and otherwise the body text.
    ''' </summary>
    Public Function getRegDDNS(ByVal ip As String) As String
        Dim returnString As String
        Try
            If Not My.Computer.Network.IsAvailable Then Return "F"
            Dim url As String = ip
            Dim request As Net.HttpWebRequest = Net.WebRequest.Create(url)
            Dim response As Net.HttpWebResponse = request.GetResponse()
            Dim stream As Stream = response.GetResponseStream()
            Dim sr As StreamReader = New StreamReader(stream, System.Text.Encoding.Default)
            '获得返回的json数据字符串
            returnString = sr.ReadToEnd()
            stream.Close()
            If returnString.Length = 0 Then Return "F"

        Catch ex As Exception
            Return "WebF"
        End Try
        Return returnString

    End Function
    ''' <summary>
    ''' Resolves the licence code. It queries the licence service online, falls back to the stored
    ''' values when that gives nothing, and passes the code with a remaining-days label to
    ''' Rservice.checkVer, which makes the final decision.
    ''' </summary>
    Public Function checkVer(Optional ByVal km800mile As String = "") As String
        Dim svc As Rservice = New Rservice
        Dim TimeStrLeft As String = ""
        Dim kmInfo As Km800s

        ' With no argument, the code saved earlier under AutCode is used.
        If km800mile.Length = 0 Then
            km800mile = svc.GetConfig(EnumsRes.ConfigKey.AutCode)
        End If
        ' Only codes longer than 3 characters are sent to the service.
        If Not String.IsNullOrWhiteSpace(km800mile) AndAlso km800mile.Length > 3 Then
            Dim outstr As String = "https://pos2.license.example/api19/?uuid=" & km800mile & "&mode=res"
            outstr = getRegDDNS(outstr)

            Dim ds = New DSAPI.DS密法
            ' The decryption key is month, year and day joined as plain numbers with no padding,
            ' so it changes daily, and its length varies with one- or two-digit months and days.
            Dim str1 = Now.Month & Now.Year & Now.Day
            outstr = ds.解密(outstr, str1)
            '{"type":"药浴","ExpiredDate": "2023-2-13"}

            kmInfo = Newtonsoft.Json.JsonConvert.DeserializeObject(Of Km800s)(outstr)
            ' Any reply that deserializes stores the entered code as AutCode, whether or not it is
            ' then accepted as valid.
            If kmInfo IsNot Nothing Then
                svc.SetConfig(ConfigKey.AutCode, km800mile)

                If kmInfo IsNot Nothing Then
                    ' Accepted only if type is numeric and the expiry is after today. Then type
                    ' replaces the code, and it is saved together with the expiry. Example: an
                    ' expiry 10 days ahead gives the label "[10天]".
                    If DORVOLIO.Restaurant.Rservice.IsNumeric(kmInfo.type) AndAlso kmInfo.ExpiredDate > Today Then
                        km800mile = kmInfo.type
                        svc.SetConfig(ConfigKey.km800, km800mile)
                        svc.SetConfig(ConfigKey.ExpiredDate, kmInfo.ExpiredDate.ToString)
                        TimeStrLeft = "[" & DateDiff(DateInterval.Day, Today, kmInfo.ExpiredDate) & "天]"
                    Else
                        km800mile = ""
                        svc.SetConfig(ConfigKey.km800, km800mile)
                    End If
                End If
            End If
        End If

        ' If nothing was accepted online, the stored km800 and ExpiredDate are used. A stored
        ' expiry of today or earlier clears the code. The label is still computed, so an expiry 3
        ' days past shows "[-3天]".
        If km800mile.Length > 0 Then
            svc.SetConfig(ConfigKey.km800, km800mile)
        Else
            km800mile = svc.GetConfig(ConfigKey.km800)
            Dim tmp As String = svc.GetConfig(ConfigKey.ExpiredDate)
            If IsDate(tmp) Then
                If CDate(tmp) <= Today Then
                    km800mile = ""
                    svc.SetConfig(ConfigKey.km800, km800mile)
                End If
                TimeStrLeft = "[" & DateDiff(DateInterval.Day, Today, CDate(tmp)) & "天]"
            End If
        End If

        Return svc.checkVer(km800mile, TimeStrLeft)

    End Function

    ''' <summary>
    ''' Formats with 2 decimals and digit grouping. Nothing or "" is formatted as 0, and text that
    ''' FormatNumber cannot convert makes the function return "0". The return type is left
    ''' undeclared, so it is Object.
    ''' </summary>
    Function FormatNumber_SaleDiamelBits(ByVal number As String)
        Try
            If number Is Nothing Then
                Return FormatNumber("0", 2, TriState.UseDefault, TriState.UseDefault, TriState.True)
            End If
            If number.Length = 0 Then Return FormatNumber("0", 2, TriState.UseDefault, TriState.UseDefault, TriState.True)

            Return FormatNumber(number, 2, TriState.UseDefault, TriState.UseDefault, TriState.True)

        Catch ex As Exception
            Return "0"
        End Try
    End Function

#Region "按钮功能"

    ''' <summary>
    ''' Async Sub, so callers do not wait for the awaited prints to finish. orderID starts as the
    ''' current order id.
    ''' </summary>
    Public Async Sub BtnClickII(ByVal 按钮功能 As EnumsRes.BtnFunction, ByVal ParamArray strBtnTag() As String)
        Dim svc1 As New Rservice
        ' Cases that act on the current order read it here once. Only flpDesk replaces it, by
        ' writing G.Global_LastOrderID.
        Dim orderID As String = G.Global_LastOrderID
        Select Case 按钮功能

            ' Tag layout: element 1 is the customer id, 2 the order id, 3 the desk name. Element 3
            ' is read before any length check, so the tag needs at least four parts.
            Case EnumsRes.BtnFunction.flpDesk
                Dim deskCustomerID As String = strBtnTag(1).ToString
                Dim deskName As String = strBtnTag(3).ToString
                If strBtnTag.Length > 2 Then
                    orderID = strBtnTag(2).ToString
                Else
                    orderID = ""
                End If
                ' A desk without a numeric order id gets a new order. The id is MAX(OrderID)+1,
                ' and if that is not numeric (empty table) it falls back to yyMMdd as an integer
                ' times 100 plus 1, so it ends in 01.
                If Not DORVOLIO.Restaurant.Rservice.IsNumeric(orderID) Then
                    Dim sqlMaxID As String = "SELECT max(OrderID)+1 FROM Orders"
                    orderID = SQL_quiry1(sqlMaxID)
                    If Not DORVOLIO.Restaurant.Rservice.IsNumeric(orderID) Then orderID = (Format(Now.Date, "yyMMdd").ToInt * 100 + 1).ToString
                    ' Apostrophes in the names are doubled for the SQL literal. The status is a
                    ' fixed text, and RequiredDate and OrderDate are both set to today.
                    Dim sqlNewOrder As String = String.Format("INSERT INTO [Orders] ([OrderID],[ShipCity],[TaxInclude],[CustomerID], [Status],RequiredDate,OrderDate) VALUES ({0},N'{1}','True',N'{2}',N'服务中','{3}','{4}')",
                                                              orderID, deskName.Replace("'", "''"), deskCustomerID.Replace("'", "''"), Format(Now.Date, "yyyy-MM-dd"), Format(Now.Date, "yyyy-MM-dd"))
                    SQL_quiry1(sqlNewOrder)
                End If
                ' From here on, every later button acts on this order until another desk is
                ' chosen.
                G.Global_LastOrderID = orderID
                If strBtnTag.Length > 3 Then
                    FormRes.LabelDeskNo.Text = strBtnTag(3).ToString
                Else
                    FormRes.LabelDeskNo.Text = ""
                End If
                FormRes.GroupBoxDiscount.Visible = False
                FormRes.TabControlMain.SelectedIndex = 1

            Case EnumsRes.BtnFunction.OrderDiscount
                FormRes.GroupBoxDiscount.Visible = True
                FormRes.NumericUpDownDiscount.Value = FormRes.LabelDiscountReal.Text.ToDecimal
                Dim discountPercent As String = SQL_quiry1(String.Format("SELECT   (case when Orders.Discount is null then 0 else Orders.Discount end) / " & vbCrLf &
                                                                         vbTab & vbTab & vbTab & "SUM((100.00 - [Order Details].Discount) / 100 * [Order Details].Quantity * [Order Details].UnitPrice) *100            " & vbCrLf &
                                                                         "FROM      [Order Details] INNER JOIN" & vbCrLf &
                                                                         "                Orders ON [Order Details].OrderID = Orders.OrderID" & vbCrLf &
                                                                         "WHERE   ([Order Details].OrderID ={0})" & vbCrLf &
                                                                         "GROUP BY Orders.Discount  ", orderID))
                ' A non-numeric result, such as "" when the order has no lines or error text,
                ' shows 0%.
                FormRes.NumericUpDownDiscountPercent.Value = If(DORVOLIO.Restaurant.Rservice.IsNumeric(discountPercent), discountPercent.ToInt, 0)
                FormRes.NumericUpDownDiscount.Focus()
                FormRes.NumericUpDownDiscount.Select(0, FormRes.NumericUpDownDiscount.Text.Length)

            Case EnumsRes.BtnFunction.OrderDiscountOK
                FormRes.GroupBoxDiscount.Visible = False
                ' The invariant culture keeps "." as the decimal separator in the SQL whatever the
                ' UI culture is.
                Dim sqlDiscount As String = $"update Orders Set Discount={FormRes.NumericUpDownDiscount.Value.ToString(Globalization.CultureInfo.InvariantCulture)} where OrderID={orderID}"
                SQL_quiry1(sqlDiscount)
                FormRes.LabelDiscountReal.Text = FormRes.NumericUpDownDiscount.Value.ToString
                ' The total is recomputed through OrderTotal with the second argument True and
                ' shown with 2 decimals.
                Dim discountTotal As Decimal = svc1.OrderTotal(orderID.ToInt, True)
                FormRes.LabelTotal.Text = FormatNumber(discountTotal, 2)

            ' Turns the percent into an amount over the discounted line sum. Example: 10% of 30
            ' gives 3.00. The amount is then saved through the string dispatch to OrderDiscountOK,
            ' which rereads the same current order.
            Case EnumsRes.BtnFunction.OrderDiscountPercentOK
                Dim discountAmount As Decimal = SQL_quiry1(String.Format("Select  {0} / 100.00 * SUM((100.00 - [Order Details].Discount) / 100 * [Order Details].Quantity * [Order Details].UnitPrice)            " & vbCrLf &
                                                                         "FROM      [Order Details] INNER JOIN" & vbCrLf &
                                                                         "                Orders ON [Order Details].OrderID = Orders.OrderID" & vbCrLf &
                                                                         "WHERE   ([Order Details].OrderID ={1}) ", FormRes.NumericUpDownDiscountPercent.Value, orderID)).ToDecimal
                FormRes.NumericUpDownDiscount.Value = discountAmount
                BtnClickII("OrderDiscountOK")

            ' Runs only for a numeric current order. It resets the scroll positions, shows
            ' "OrderID-FacturaID" (for example "345-120"), reloads the categories, menu, details
            ' and total, then reads the order through FreeSql to show its discount and diners.
            Case EnumsRes.BtnFunction.refreshOrder
                If DORVOLIO.Restaurant.Rservice.IsNumeric(orderID) Then
                    FormRes.flpOrdersMenu.AutoScrollPosition = New Point(0, 0)
                    FormRes.page2_L_panel_flpOrderDetalis.AutoScrollPosition = New Point(0, 0)
                    FormRes.LabelOrderID.Text = orderID & "-" & SQL_quiry1($"SELECT FacturaID  FROM Orders where OrderID={orderID}")
                    ClassCategorie.loadcatalogo(orderID, FormRes.flpCategory)
                    ClassOrders.RefreshOrdersMenu(orderID, FormRes.flpOrdersMenu, Nothing, Nothing, False)
                    ClassOrders.refreshOrderDetalis(orderID, FormRes.page2_L_panel_flpOrderDetalis, Nothing)
                    Dim refreshTotal As Decimal = svc1.OrderTotal(orderID.ToInt, True)
                    FormRes.LabelTotal.Text = FormatNumber(refreshTotal, 2)
                    ' The order's own discount and diners.
                    Dim refreshID = orderID.ToInt
                    Dim refreshOrder = Startup.fsql.Select(Of ResOrders)().Where(Function(a) a.OrderID = refreshID).First()
                    ' The ?. and If(…, 0) show 0 both when no order row comes back and when the
                    ' field is null.
                    FormRes.LabelDiscountReal.Text = If(refreshOrder?.Discount, 0).ToString
                    FormRes.LabelPers.Text = If(refreshOrder?.Body, 0).ToString
                End If

            ' The new desk is matched by company name or phone. The order's CustomerID is updated,
            ' and the label is reloaded from the matched customer's CompanyName.
            Case EnumsRes.BtnFunction.ChangeDesk
                DialogChangeDesk.showinfo(orderID)
                If DialogChangeDesk.ShowDialog() = DialogResult.OK Then
                    Dim newCustomerID As String = $"Select top 1 [CustomerID]  FROM [Customers] where [CompanyName]=N'{DialogChangeDesk.TextBoxDeskNew.Text.Replace("'", "''")}' or [Phone]=N'{DialogChangeDesk.TextBoxDeskNew.Text.Replace("'", "''")}'"
                    newCustomerID = SQL_quiry1(newCustomerID)
                    Dim sqlDesk As String = $"update Orders set CustomerID=N'{newCustomerID}' where OrderID={orderID}"
                    SQL_quiry1(sqlDesk)
                    sqlDesk = $"SELECT  [CompanyName]  FROM [Customers] where [CustomerID]='{newCustomerID}'"
                    FormRes.LabelDeskNo.Text = SQL_quiry1(sqlDesk)
                End If
                DialogChangeDesk.Dispose()

            Case EnumsRes.BtnFunction.ChangeInvoiceNo
                ' Leaves the case immediately unless invoice-number editing is enabled in the
                ' configuration.
                If Not svc1.GetConfigBool(EnumsRes.ConfigKey.ModInvoiceNoEnable) Then Exit Select
                DialogChangeInvoiceNo.showinfo(orderID)
                ' After OK the label becomes the order id, a dash, an optional " [InvoiceLabel]"
                ' and the FacturaID, for example "345- [B]120".
                If DialogChangeInvoiceNo.ShowDialog() = DialogResult.OK Then FormRes.LabelOrderID.Text = orderID & "-" & SQL_quiry1($"Select Case When InvoiceLabel Is Not NULL Then ' [' + InvoiceLabel +']'  else '' end + case when FacturaID is not null then cast(FacturaID as varchar(max))  else '' end as FacturaID  FROM Orders where OrderID={orderID}")
                DialogChangeInvoiceNo.Dispose()

            Case EnumsRes.BtnFunction.Pers
                ' The diner count is prefilled only when the label is numeric, and its text is
                ' selected so typing replaces it.
                If DORVOLIO.Restaurant.Rservice.IsNumeric(FormRes.LabelPers.Text) Then FormRes.NumericUpDownPers.Value = FormRes.LabelPers.Text.ToDecimal
                FormRes.LabelPersTitle.Visible = True
                FormRes.NumericUpDownPers.Visible = True
                FormRes.btnPersOK.Visible = True
                FormRes.NumericUpDownPers.Focus()
                FormRes.NumericUpDownPers.Select(0, FormRes.NumericUpDownPers.Text.Length)

            Case EnumsRes.BtnFunction.PersOK
                FormRes.NumericUpDownPers.Visible = False
                FormRes.LabelPersTitle.Visible = False
                FormRes.btnPersOK.Visible = False
                ' Saves the count as the order's Body and updates the label after the editor is
                ' hidden.
                Dim sqlPers As String = $"update Orders Set Body={FormRes.NumericUpDownPers.Value} where OrderID={orderID}"
                SQL_quiry1(sqlPers)
                FormRes.LabelPers.Text = FormRes.NumericUpDownPers.Value.ToString

            Case EnumsRes.BtnFunction.Back2Desk
                ' Records the order's historical total before returning to the desk tab (index 0).
                svc1.RecordHisTotal(orderID.ToInt)
                FormRes.TabControlMain.SelectedIndex = 0

            Case EnumsRes.BtnFunction.HideToolsBar
                ' Toggles the third column between full width and a third of it plus 10. Example:
                ' a ToolsbarWidth of 300 shrinks to 110. The show button is visible only while the
                ' column is shrunk.
                Dim isToolsbarFull As Boolean = FormRes.page2_TplOrders.ColumnStyles(2).Width = G.ToolsbarWidth
                FormRes.btnToolShow.Visible = isToolsbarFull
                FormRes.page2_TplOrders.ColumnStyles(2).Width = If(isToolsbarFull, G.ToolsbarWidth / 3 + 10, G.ToolsbarWidth)

            Case EnumsRes.BtnFunction.flpCategory
                ' Element 1 is a category filter here and a search text in flpOrdersMenuSerch.
                ' Both reset the menu to the top.
                ClassOrders.RefreshOrdersMenu(orderID, FormRes.flpOrdersMenu, strBtnTag(1).ToString, Nothing, False)
                FormRes.flpOrdersMenu.AutoScrollPosition = New Point(0, 0)

            Case EnumsRes.BtnFunction.flpOrdersMenuSerch
                ClassOrders.RefreshOrdersMenu(orderID, FormRes.flpOrdersMenu, Nothing, strBtnTag(1).ToString, False)
                FormRes.flpOrdersMenu.AutoScrollPosition = New Point(0, 0)

            Case EnumsRes.BtnFunction.ConfigSerch
                ClassConfig.refreshConfig(FormRes.flpConfig, strBtnTag(1).ToString, "configWeb")
                FormRes.flpConfig.AutoScrollPosition = New Point(0, 0)

            Case EnumsRes.BtnFunction.flpOrders

            ' Both add and minus pass the whole tag array, element 0 included, to AddToOrders.
            Case EnumsRes.BtnFunction.btnAddmenu
                ClassOrders.AddToOrders(strBtnTag, orderID)

            Case EnumsRes.BtnFunction.btnMinusmenu
                ClassOrders.AddToOrders(strBtnTag, orderID)

            Case EnumsRes.BtnFunction.btnPopupOrderRemark
                ' Element 1 is read as an integer and element 2 as text for the remark editor of
                ' the current order.
                UcOrderDetailsRemark1.SetItem(orderID.ToInt, strBtnTag(1).ToInt, strBtnTag(2))

            Case EnumsRes.BtnFunction.btnPopupOrderRemarkMonitor1

            Case EnumsRes.BtnFunction.btnPopupOrderRemarkMonitor2
                ' Passes the full tag array to the second monitor form.
                FormMonitor2.显示传菜订单(strBtnTag)

            ' After confirmation all lines are deleted. The re-sum then returns "", which is shown
            ' as 0 before every list is reloaded and scrolled to the top.
            Case EnumsRes.BtnFunction.CleanOrder
                Dialog1.LabelInfo.Text = "清空单据？"
                If Dialog1.ShowDialog() = DialogResult.OK Then
                    Dim sqlClean As String = $"delete from [Order Details] where OrderID={orderID}"
                    SQL_quiry1(sqlClean)
                    Dim cleanTotal As String = SQL_quiry1("SELECT   UnitPrice* Quantity  FROM [Order Details] where OrderID=" & orderID)
                    If cleanTotal.Length = 0 Then cleanTotal = "0"
                    FormRes.LabelTotal.Text = FormatNumber(cleanTotal, 2)
                    ClassCategorie.loadcatalogo(orderID, FormRes.flpCategory)
                    ClassOrders.RefreshOrdersMenu(orderID, FormRes.flpOrdersMenu, Nothing, Nothing, False)
                    ClassOrders.refreshOrderDetalis(orderID, FormRes.page2_L_panel_flpOrderDetalis, Nothing)
                    FormRes.flpOrdersMenu.AutoScrollPosition = New Point(0, 0)
                    FormRes.page2_L_panel_flpOrderDetalis.AutoScrollPosition = New Point(0, 0)
                End If
                Dialog1.Dispose()

            Case EnumsRes.BtnFunction.CancelDesk
                Dialog1.LabelInfo.Text = "注销台号？"
                If Dialog1.ShowDialog() = DialogResult.OK Then
                    ' Cancels the desk's order and returns to the desk tab, only after
                    ' confirmation.
                    svc1.CancelDesk(orderID.ToInt)
                    FormRes.TabControlMain.SelectedIndex = 0
                End If
                Dialog1.Dispose()

            Case EnumsRes.BtnFunction.MenuEditSerch
                ClassProduct.refreshMenuEdit(FormRes.flpMenuEdit, Nothing, strBtnTag(1).ToString)
                FormRes.flpMenuEdit.AutoScrollPosition = New Point(0, 0)

            Case EnumsRes.BtnFunction.CategoryEditSelect
                ' A numeric element 1 selects that category, and anything else shows the menu
                ' without a category filter.
                ClassProduct.refreshMenuEdit(FormRes.flpMenuEdit, CheckCategoryID(strBtnTag(1).ToString), "")
                FormRes.flpMenuEdit.AutoScrollPosition = New Point(0, 0)

            ' Both the category list and the product list are reloaded so the product view keeps
            ' up with the category change.
            Case EnumsRes.BtnFunction.CategoryAdd, EnumsRes.BtnFunction.CategoryDel
                ClassCategorie.refreshCategoryEdit(FormRes.flpCategoryEdit)
                ClassProduct.refreshMenuEdit(FormRes.flpMenuEdit, CheckCategoryID(strBtnTag(1).ToString), "")

            Case EnumsRes.BtnFunction.MenuAdd, EnumsRes.BtnFunction.MenuDel
                ClassProduct.refreshMenuEdit(FormRes.flpMenuEdit, CheckCategoryID(strBtnTag(1).ToString), "")
                FormRes.flpMenuEdit.AutoScrollPosition = New Point(0, 0)

            Case EnumsRes.BtnFunction.DeskSerch
                ' The search is stored in G so a later group selection applies it again.
                G.DeskSearch = strBtnTag(1).ToString
                ClassMesas.Desk_refresh(FormRes.flpDesk, G.selectCusGroup, G.IsSelectCusGroup2, G.DeskSearch)

            ' On the desk tab the filter is a SQL fragment " where CusGroup = n", and group "2"
            ' also sets IsSelectCusGroup2. "All" clears both and drops the search. On other tabs
            ' the group is stored in EditCusGroup for later refreshes, and Convert.ToInt32 throws
            ' on non-numeric text.
            Case EnumsRes.BtnFunction.CusGroupSelect
                G.IsSelectCusGroup2 = False
                If FormRes.TabControlMain.SelectedIndex = 0 Then
                    If strBtnTag(1).ToString = "All" Then
                        G.selectCusGroup = ""
                        ClassMesas.Desk_refresh(FormRes.flpDesk, "", False, Nothing)
                    Else
                        G.selectCusGroup = " where CusGroup = " & strBtnTag(1).ToString
                        If strBtnTag(1).ToString = "2" Then G.IsSelectCusGroup2 = True
                        ClassMesas.Desk_refresh(FormRes.flpDesk, G.selectCusGroup, G.IsSelectCusGroup2, G.DeskSearch)
                    End If
                Else
                    If strBtnTag(1).ToString = "All" Then
                        G.EditCusGroup = Nothing
                        ClassMesas.CustomerEditor_Refresh(FormRes.flpClients, "", Nothing)
                    Else
                        G.EditCusGroup = Convert.ToInt32(strBtnTag(1))
                        ClassMesas.CustomerEditor_Refresh(FormRes.flpClients, "", Convert.ToInt32(strBtnTag(1)))
                    End If
                End If

            Case EnumsRes.BtnFunction.CusGroupNameAdd
                ClassMesas.CustomerEditor_Refresh(FormRes.flpClients, "", Nothing)
                ClassCustomerGroup.CustomerGroupNameEditor_load(FormRes.flpCusGroup)

            Case EnumsRes.BtnFunction.CustomerAdd, EnumsRes.BtnFunction.CustomerDel
                ' Refreshes the customer list with the group chosen last in CusGroupSelect.
                ClassMesas.CustomerEditor_Refresh(FormRes.flpClients, "", G.EditCusGroup)

            Case EnumsRes.BtnFunction.CustomerSerch
                ClassMesas.CustomerEditor_Refresh(FormRes.flpClients, strBtnTag(1).ToString, Nothing)

            Case EnumsRes.BtnFunction.ReportDaySelect
                ' Ignored while a report is loading. The chosen order is remembered for RePrint
                ' and ModifyInvoiceDates, and its details go to the order list panel on tab 3 or
                ' to the day report panel otherwise.
                If Not G.isReportBusy Then
                    G.Global_RePrintOrderID = strBtnTag(1)
                    ClassReport.loadReportDayDetalis(If(FormRes.TabControlMain.SelectedIndex = 3, FormRes.flpOrderListDetalis, FormRes.flpReportDayDetalis), strBtnTag(1).ToString)
                End If

            Case EnumsRes.BtnFunction.Excel

            Case EnumsRes.BtnFunction.printTicket
                ' Every print type except DayReport refuses an order with no lines, showing a
                ' message and leaving without printing.
                If strBtnTag(1).ToString <> "DayReport" Then
                    Dim sqlDetailCount As String = $"select count(*) from [Order Details] where OrderID= {orderID}"
                    If SQL_quiry1(sqlDetailCount).ToDecimal = 0 Then
                        Dialog1.LabelInfo.Text = "单据为空！"
                        Dialog1.ShowDialog()
                        Dialog1.Dispose()
                        Exit Sub
                    End If
                End If
                ' The steps below run only after the print task has finished.
                Await ClassPrintTicket.PrintIt(EnumsTools.ToPrintTypeEnum(strBtnTag(1)), orderID, "", False)
                If Not String.IsNullOrEmpty(orderID) Then
                    ' Runs after the print has been awaited, on its own thread. It waits 500 ms,
                    ' recomputes the totals, then copies SubTotal into HisTotal. The lambda
                    ' captures orderID and svc1 as they are now.
                    Dim hisTotalThread As New Thread(Sub()
                                                         Thread.Sleep(500)
                                                         svc1.OrderTotal(orderID.ToInt, True)
                                                         Dim sqlHisTotal As String = $"Update  Orders set  HisTotal=SubTotal where OrderID={orderID}"
                                                         SQL_quiry1(sqlHisTotal)
                                                     End Sub)
                    hisTotalThread.Start()
                End If

            Case EnumsRes.BtnFunction.RePrint
                ' A selection from ReportDaySelect is required. It is cleared after printing, so
                ' each reprint needs a new selection.
                If String.IsNullOrWhiteSpace(G.Global_RePrintOrderID) Then
                    Dialog1.LabelInfo.Text = "请选择要重打的单据！"
                    Dialog1.ShowDialog()
                    Dialog1.Dispose()
                Else
                    Await ClassPrintTicket.PrintIt(EnumsRes.PrintType.reprint, G.Global_RePrintOrderID, "", False)
                    G.Global_RePrintOrderID = Nothing
                End If

            Case EnumsRes.BtnFunction.ModifyInvoiceDates
                ' Checks run in order: a selected order, not a history report, and an empty
                ' S.TicketBAICode. Only then is the invoice editor filled, and the selection is
                ' cleared.
                If String.IsNullOrWhiteSpace(G.Global_RePrintOrderID) Then
                    Dialog1.LabelInfo.Text = "请选择要查看的单据！"
                    Dialog1.ShowDialog()
                    Dialog1.Dispose()
                ElseIf G.isReportHistory Then
                    Dialog1.LabelInfo.Text = "只能编辑非历史单据！"
                    Dialog1.ShowDialog()
                    Dialog1.Dispose()
                ElseIf Not String.IsNullOrEmpty(S.TicketBAICode) Then
                    Dialog1.LabelInfo.Text = "只能编辑非电子发票单据！"
                    Dialog1.ShowDialog()
                    Dialog1.Dispose()
                Else
                    UcInvoiceInfo1.refreshtxtInvoice(G.Global_RePrintOrderID, EnumsRes.PrintType.reprint, G.isReportHistory)
                    G.Global_RePrintOrderID = Nothing
                End If

            Case EnumsRes.BtnFunction.printTicketTaskList
                ' Prints the order given in element 2 of the tag rather than the current order.
                Await ClassPrintTicket.PrintIt(EnumsTools.ToPrintTypeEnum(strBtnTag(1)), strBtnTag(2), "", False)


            Case EnumsRes.BtnFunction.btnTscLabel
                ClassPrintTicket.PrintTscLabel(orderID, Nothing)

            Case EnumsRes.BtnFunction.preTicket
                ClassOrders.refreshOrderDetalis(orderID, FormRes.page2_L_panel_flpOrderDetalis, strBtnTag(1).ToString)

            Case EnumsRes.BtnFunction.Cajon
                ' Calls Prn_pulse on the configured printer only when PrintCajonEnable2 is on.
                If svc1.GetConfigBool(EnumsRes.ConfigKey.PrintCajonEnable2) Then
                    DORVOLIO.Services.Printer_ESC_POS.Prn_pulse(G.CFG_Printer)
                End If

            Case EnumsRes.BtnFunction.selectDay

            Case EnumsRes.BtnFunction.flpPay

                ' Paying an order with no lines shows a message and stops before any printing or
                ' state change.
                Dim TotalDetailCount As String = $"select count(*) from [Order Details] where OrderID= {orderID}"
                TotalDetailCount = SQL_quiry1(TotalDetailCount)
                If TotalDetailCount.ToDecimal = 0 Then
                    Dialog1.LabelInfo.Text = "单据为空！"
                    Dialog1.ShowDialog()
                    Dialog1.Dispose()
                    Exit Sub
                End If

                svc1.PrintAuto(orderID.ToInt, False, False, My.Settings.miniFace.ToInt)
                FormRes.LabelOrderID.Text = svc1.OrderLabelOrderID(orderID.ToInt)

                ' Resets the reused payment control: countdown 8, timers off, hide button hidden,
                ' controls enabled, centred in its top-level form. TopLevelControl must already be
                ' set, so the control has to be placed on a form first.
                UcPay1.Pay_OrderID = orderID
                UcPay1.cdown = 8
                UcPay1.TimerCdown.Enabled = False
                UcPay1.TimerHide.Enabled = False
                UcPay1.ButtonHide.Visible = False
                UcPay1.ButtonPayOk.Enabled = True
                UcPay1.PanelPayCtrl.Enabled = True
                UcPay1.Top = ((UcPay1.TopLevelControl.Height - UcPay1.Height) / 2).ToInt
                UcPay1.Left = ((UcPay1.TopLevelControl.Width - UcPay1.Width) / 2).ToInt
                Dim TotalAmount As Decimal = svc1.OrderTotal(orderID.ToInt, True)
                ' Raises HisTotal to SubTotal only when it is lower or null, so it keeps the
                ' larger value. Example: HisTotal 50 and SubTotal 40 leaves 50.
                Dim sql1 = $"Update  Orders set  HisTotal=SubTotal where (HisTotal<SubTotal or HisTotal is null) and OrderID={orderID}"
                Call SQL_quiry1(sql1)
                UcPay1.TextBoxTTOTAL.Text = FormatNumber(TotalAmount, 2, , , )
                UcPay1.LabelInfo.Text = ""
                UcPay1.CheckBoxPrn.Checked = False
                Dim SqlText = $"select [Status] from Orders where OrderID={orderID}"
                SqlText = SQL_quiry1(SqlText)

                ' The print option is checked unless the order already has the status text
                ' compared here.
                If SqlText <> "结账中" Then UcPay1.CheckBoxPrn.Checked = True
                Dim payF As PayFormats = PayFormats.Cash
                ' Element 1 names the payment format, and Cash stays when it does not parse.
                [Enum].TryParse(strBtnTag(1).ToString, payF)
                UcPay1.PayFormat = payF
                UcPay1.TimerFocus.Enabled = True ' 计时器启动后才能有焦点
                Try
                    ' With printing disabled the control is put in preview mode. A failing
                    ' configuration read leaves the mode unchanged.
                    If Not svc1.GetConfigBool(EnumsRes.ConfigKey.PrintEnable) Then UcPay1.Pay_mode = PayModes.打印预览
                Catch ex As Exception
                End Try


                UcPay1.Visible = True
                UcPay1.BringToFront()

            Case EnumsRes.BtnFunction.btnInvoice
                UcInvoiceInfo1.refreshtxtInvoice(orderID, EnumsRes.PrintType.ticket, False)
            Case EnumsRes.BtnFunction.btnInvoice2
                ' Runs PrintAuto with its second argument True, prints the ticket and then
                ' refreshes the order label.
                svc1.PrintAuto(orderID.ToInt, True, False, My.Settings.miniFace.ToInt)
                Await ClassPrintTicket.PrintIt(EnumsRes.PrintType.ticket, orderID, "", False)
                FormRes.LabelOrderID.Text = svc1.OrderLabelOrderID(orderID.ToInt)
            Case EnumsRes.BtnFunction.btnSplitTicket

                ' Only a Yes result reloads the order through the refreshOrder dispatch. The form
                ' is disposed either way.
                If FormSplitTicket.ShowDialog = DialogResult.Yes Then
                    BtnClickII("refreshOrder")
                End If
                FormSplitTicket.Dispose()

            Case EnumsRes.BtnFunction.sql

                Dim sqlcase As ExecSQLs
                ' Element 1 is parsed as an ExecSQLs name and run by ExecSQL. If it does not
                ' parse, sqlcase keeps its default value.
                [Enum].TryParse(strBtnTag(1).ToString(), sqlcase)
                ExecSQL(sqlcase)

        End Select
    End Sub

#End Region
End Module
