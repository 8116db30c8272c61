' Takes payment for one order across four tenders (cash, VISA, others and vouchers) against the
' total in TextBoxTTOTAL. Any edit to a tender box runs caculator_total, which parses the four
' boxes into the Cash, VISA, PayOthers and Vouchers fields and shows the change and the amount
' still due. ButtonPayOk_Click reads those fields to mark the order paid and update stock, and may
' print and open the drawer. It then starts TimerCdown and TimerHide to hide the control. Keyboard
' shortcuts, tender labels and an on-screen pad all feed this same path; pad buttons go through
' Accept_keys, which types into the box last recorded in Focus_Ctrl.
Imports DORVOLIO
Imports DORVOLIO.EnumsRes
Imports DORVOLIO.Restaurant
Imports DORVOLIO.Services

Public Class UcPay
    Dim MakeVouchers As Decimal = 0
    ''' <summary>
    ''' The parsed tender amounts are refreshed on every recalculation and read by
    ''' ButtonPayOk_Click. Cash is reduced by any change, so the stored cash is what is kept rather
    ''' than what was handed over.
    ''' </summary>
    Dim Cash As Decimal = 0
    Dim SubTotal As Decimal = 0
    Dim PayMode As Decimal = 0
    Dim VISA As Decimal = 0
    Dim PayOthers As Decimal = 0

    Dim Vouchers As Decimal = 0
    Public PayFormat As PayFormats = PayFormats.Cash
    ''' <summary>
    ''' Taken from G.Global_LastOrderID when the control is built, and cleared after a successful
    ''' payment.
    ''' </summary>
    Public Pay_OrderID As String = G.Global_LastOrderID
    Public Pay_mode As PayModes = PayModes.默认
    ''' <summary>
    ''' Set to 1 after a successful payment and to 0 on cancel.
    ''' </summary>
    Public Pay_result As Integer = 0
    ''' <summary>
    ''' Seconds left in the auto-close countdown shown in LabelInfo; reset from TimerHide's interval
    ''' after each payment.
    ''' </summary>
    Public cdown As Integer = 8

    ''' <summary>
    ''' Keypad shortcuts: Divide puts the whole total on others, Subtract on cash and Multiply on
    ''' VISA, each then pressing OK. Add selects the cash box, and Escape or PageDown hides the
    ''' control.
    ''' </summary>
    Private Sub FormPay_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Divide
                TextBoxVISA.Text = "0"
                TextBoxCash.Text = "0"
                TextBoxOthers.Text = TextBoxTTOTAL.Text
                ButtonPayOk.PerformClick()
                Return
            Case Keys.Subtract
                TextBoxVISA.Text = "0"
                TextBoxOthers.Text = "0"
                TextBoxCash.Text = TextBoxTTOTAL.Text
                ButtonPayOk.PerformClick()
                Return
            Case Keys.Add
                TextBoxCash.SelectAll()
                TextBoxCash.Focus()
                Return
            Case Keys.Multiply
                TextBoxOthers.Text = "0"
                TextBoxCash.Text = "0"
                TextBoxVISA.Text = TextBoxTTOTAL.Text
                ButtonPayOk.PerformClick()
                Return
            Case Keys.Escape
                Me.Hide()
                Return
            Case Keys.Next
                Me.Hide()
                Return
            Case Keys.Enter
                ' Enter hides the control only while PanelPay is disabled.
                If Not PanelPay.Enabled Then Me.Hide()
                Return
        End Select
    End Sub

    ''' <summary>
    ''' "es" gives Spanish captions; any other code gives the Chinese captions.
    ''' </summary>
    Sub lang(ByVal languageCode As String)
        If languageCode = "es" Then
            Me.ButtonPayCancel.Text = "Cancelar"
            Me.ButtonPayOk.Text = "OK"
            Me.CheckBoxPrn.Text = "Implimir"
            Me.Label1.Text = "［Cobrar］"
            Me.Label12.Text = "TOTAL"
            Me.Label2.Text = "Por cobrar"
            Me.Label4.Text = "Combiar"
            Me.LabelCash.Text = "Efectivo"
            Me.LabelOthers.Text = "Otros"
            Me.LabelVouchers.Text = "Cheque de co"
            Me.TabPage1.Text = "Optional"
            Me.TabPage3.Text = "Family"
        Else
            Me.TabPage3.Text = "类别"
            Me.TabPage1.Text = "选项"

            Me.LabelVouchers.Text = "饭票"
            Me.LabelOthers.Text = "其他"
            Me.LabelCash.Text = "现金"
            Me.Label4.Text = "找补"
            Me.Label2.Text = "应收"
            Me.Label12.Text = "总计"
            Me.Label1.Text = "［付款］"
            Me.CheckBoxPrn.Text = "打印"
            Me.ButtonPayOk.Text = "确定"
            Me.ButtonPayCancel.Text = "取消"
        End If
    End Sub

    Private Sub FormPay_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    End Sub

    Private Sub TextBox_GotFocus(sender As Object, e As EventArgs) Handles TextBoxVISA.GotFocus, TextBoxOthers.GotFocus, TextBoxCash.GotFocus, TextBoxVouchers.GotFocus
        ' Records the last tender box to get focus, so Accept_keys can return focus to it before
        ' sending keystrokes.
        Focus_Ctrl = CType(sender, Control)
    End Sub

    Private Sub TextBoxVouchers_MouseClick(sender As Object, e As MouseEventArgs) Handles TextBoxVouchers.MouseClick, TextBoxVISA.MouseClick, TextBoxOthers.MouseClick, TextBoxCash.MouseClick
        sender.SelectAll()
    End Sub

    Private Sub TextBoxPay_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBoxVouchers.KeyPress, TextBoxVISA.KeyPress, TextBoxOthers.KeyPress, TextBoxCash.KeyPress

        ' Only digits, the decimal point, carriage return and backspace get through; any other key
        ' is swallowed by setting Handled.
        Dim cadena_val As String = "0123456789." & Rservice.Chr(13).ToString

        Select Case True
            Case True
                cadena_val &= Rservice.Chr(8).ToString
        End Select

        If (UCase(cadena_val).IndexOf(UCase(e.KeyChar)) < 0) Then
            e.Handled = True
        Else
        End If
    End Sub

    Private Sub TextBoxPay_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBoxVouchers.KeyDown, TextBoxVISA.KeyDown, TextBoxOthers.KeyDown, TextBoxCash.KeyDown
        Try
            Dim pf As PayFormats
            [Enum].TryParse(sender.name.ToString.TrimStart("TextBox"), pf)
            ' Enter presses OK only when the change is zero or positive. CDec throws on a
            ' non-numeric change text, and the Catch then moves focus to cash. Up and Down cycle
            ' focus through the tender boxes in a ring.
            If (e.KeyCode = Keys.Enter) AndAlso CDec(TextBoxChange.Text) >= 0 Then  '--- no change negative
                ButtonPayOk.PerformClick()
            ElseIf (e.KeyCode = Keys.Down) Then
                Select Case pf
                    Case PayFormats.Cash : TextBoxVISA.Focus()
                    Case PayFormats.VISA : TextBoxOthers.Focus()
                    Case PayFormats.PayOthers : TextBoxVouchers.Focus()
                    Case PayFormats.Vouchers : TextBoxCash.Focus()
                End Select

            ElseIf (e.KeyCode = Keys.Up) Then
                Select Case pf
                    Case PayFormats.Cash : TextBoxVouchers.Focus()
                    Case PayFormats.VISA : TextBoxCash.Focus()
                    Case PayFormats.PayOthers : TextBoxVISA.Focus()
                    Case PayFormats.Vouchers : TextBoxOthers.Focus()
                End Select

            End If
        Catch ex As Exception
            TextBoxCash.Focus()
        End Try
    End Sub

    ''' <summary>
    ''' Programmatic assignments from calcOne and TimerFocus also land here, so each one
    ''' recalculates.
    ''' </summary>
    Private Sub TextBoxVISA_TextChanged(sender As Object, e As EventArgs) Handles TextBoxVISA.TextChanged, TextBoxVouchers.TextChanged, TextBoxOthers.TextChanged, TextBoxCash.TextChanged
        caculator_total()
    End Sub

    ''' <summary>
    ''' Stops both timers so that a pending tick cannot hide the control again or overwrite the
    ''' countdown label after the cancel.
    ''' </summary>
    Private Sub ButtonPayCancel_Click(sender As Object, e As EventArgs) Handles ButtonPayCancel.Click
        Pay_result = 0
        TimerCdown.Enabled = False : TimerHide.Enabled = False
        ButtonHide.Visible = False
        log("Hide", "")
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Worked example: total 25.50 with cash 30 gives a tot of 30 and change 4.50; Cash becomes
    ''' 25.50 and the amount due is 0.00. With cash 20 instead, the change is -5.50 and the amount
    ''' due is 5.50.
    ''' </summary>
    Sub caculator_total()
        ' An empty total leaves the fields and boxes as the last calculation left them.
        If TextBoxTTOTAL.Text.Length = 0 Then
            Exit Sub
        End If
        Try
            ' Each box is parsed on its own. A blank, non-numeric or unconvertible entry counts as
            ' zero without zeroing the other tenders.
            Try
                Cash = 0
                If Rservice.IsNumeric(TextBoxCash.Text) Then Cash = TextBoxCash.Text
            Catch ex As Exception
                Cash = 0
            End Try

            Try
                VISA = 0
                If Rservice.IsNumeric(TextBoxVISA.Text) Then
                    VISA = TextBoxVISA.Text
                End If
            Catch ex As Exception
                VISA = 0
            End Try
            Try
                PayOthers = 0
                If Rservice.IsNumeric(TextBoxOthers.Text) Then PayOthers = TextBoxOthers.Text
            Catch ex As Exception
                PayOthers = 0
            End Try
            Try
                Vouchers = 0
                If Rservice.IsNumeric(TextBoxVouchers.Text) Then Vouchers = TextBoxVouchers.Text
            Catch ex As Exception
                Vouchers = 0
            End Try

            Try
                Dim tot As Decimal = VISA + PayOthers + Cash + Vouchers
                Dim change As Decimal = tot - CDec(TextBoxTTOTAL.Text)
                If change > 0 Then
                    TextBoxChange.Text = FormatNumber(change, 2)
                    Cash -= change
                Else
                    ' A shortfall shows as negative change, which Enter and OK refuse.
                    TextBoxChange.Text = FormatNumber(change, 2)
                End If

                ' The amount still due is the shortfall as a positive number, or zero when the
                ' tenders cover the total.
                Dim needpay As Decimal = If(change < 0, -change, 0D)
                TextBoxNeedPay.Text = FormatNumber(needpay, 2)
            Catch ex As Exception
            End Try

        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Used by ButtonPayOk_Click for config flags, the e-invoice lookup, the auto-print decision
    ''' and the order label.
    ''' </summary>
    Dim service As New Rservice
    ''' <summary>
    ''' Display-only countdown. TimerHide does the actual hiding; this timer just clears the label
    ''' and stops itself when it reaches zero.
    ''' </summary>
    Private Sub TimerCdown_Tick(sender As Object, e As EventArgs) Handles TimerCdown.Tick
        cdown -= 1
        If cdown = 0 Then
            LabelInfo.Text = ""
            TimerCdown.Enabled = False
        Else
            LabelInfo.Text = "自动关闭:" & cdown
        End If
    End Sub

    ''' <summary>
    ''' One-shot: the timer disables itself first so each payment hides the control once, and it
    ''' refocuses cash ready for the next order.
    ''' </summary>
    Private Sub TimerHide_Tick(sender As Object, e As EventArgs) Handles TimerHide.Tick
        TimerHide.Enabled = False
        TextBoxCash.Focus()
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Pad buttons pass their caption to Accept_keys, so captions must match its cases ("ESC",
    ''' "Enter", the arrows, "+" and "-") to get special handling.
    ''' </summary>
    Private Sub ButtonPad_Esc_Click(sender As Object, e As EventArgs) Handles ButtonPad_Esc.Click, ButtonPad_Star.Click, ButtonPad_BS.Click, ButtonPad_Up.Click, ButtonPad_Down.Click, ButtonPad_Enter.Click, ButtonPad_Jian.Click, ButtonPad_Jia.Click
        Accept_keys(sender.text.ToString)
    End Sub

    Private Sub ButtonPad_Num_Click(sender As Object, e As EventArgs) Handles ButtonPad_Point.Click, ButtonPad_Num9.Click, ButtonPad_Num8.Click, ButtonPad_Num7.Click, ButtonPad_Num6.Click, ButtonPad_Num5.Click, ButtonPad_Num4.Click, ButtonPad_Num3.Click, ButtonPad_Num2.Click, ButtonPad_Num1.Click, ButtonPad_Num0.Click
        Accept_keys(sender.text.ToString)
    End Sub

    Private Sub ButtonPad_ABC_Click(sender As Object, e As EventArgs) Handles ButtonPad_Z.Click, ButtonPad_Y.Click, ButtonPad_X.Click, ButtonPad_W.Click, ButtonPad_V.Click, ButtonPad_U.Click, ButtonPad_T.Click, ButtonPad_S.Click, ButtonPad_R.Click, ButtonPad_Q.Click, ButtonPad_P.Click, ButtonPad_O.Click, ButtonPad_N.Click, ButtonPad_M.Click, ButtonPad_L.Click, ButtonPad_K.Click, ButtonPad_J.Click, ButtonPad_I.Click, ButtonPad_H.Click, ButtonPad_G.Click, ButtonPad_F.Click, ButtonPad_E.Click, ButtonPad_D.Click, ButtonPad_C.Click, ButtonPad_BS2.Click, ButtonPad_B.Click, ButtonPad_A.Click, ButtonPad_Enter2.Click
        Accept_keys(sender.text.ToString)
    End Sub

    ''' <summary>
    ''' Focus goes back to Focus_Ctrl, so a tender box must have had focus before any pad button is
    ''' used. The key goes to that box through SendKeys, and the same key string is returned.
    ''' </summary>
    Function Accept_keys(ByVal key As String) As String
        If key = "Enter" And PanelPay.Enabled = False Then
            Me.Hide()
            Return key
        End If

        Focus_Ctrl.Focus()
        Select Case key
            Case "ESC"
                ' Fifty backspaces clear the field without selecting it.
                SendKeys.Send("{BS 50}")
            Case "Enter"
                SendKeys.Send("{" & key.ToString & "}")
            Case "←"
                SendKeys.Send("{BS}")
            Case "↑"
                SendKeys.Send("{UP}")
            Case "↓"
                SendKeys.Send("{DOWN}")
            Case "+"

                ' "+" increments a control named TextBoxCantidad. Elsewhere it is sent in braces,
                ' because a bare "+" means Shift to SendKeys.
                If Focus_Ctrl.Name = "TextBoxCantidad" Then
                    Focus_Ctrl.Text = (CInt(Focus_Ctrl.Text) + 1).ToString
                Else
                    SendKeys.Send("{+}")
                End If
            Case "-"

                ' "-" decrements TextBoxCantidad, pays everything in cash for a control named
                ' TextBoxPay, or otherwise types a literal minus.
                If Focus_Ctrl.Name = "TextBoxCantidad" Then
                    Focus_Ctrl.Text = (CInt(Focus_Ctrl.Text) - 1).ToString
                ElseIf Focus_Ctrl.Name = "TextBoxPay" Then
                    Me.TextBoxVISA.Text = "0"
                    Me.TextBoxOthers.Text = "0"
                    Me.TextBoxVouchers.Text = "0"
                    Me.TextBoxVouchers.Text = "0"
                    Me.TextBoxCash.Text = Me.TextBoxTTOTAL.Text
                    ButtonPayOk.PerformClick()
                Else
                    SendKeys.Send("{-}")
                End If

            Case Else
                ' Digits, the decimal point and letters are typed as they are.
                SendKeys.Send(key.ToString)
        End Select
        Return key
    End Function

    Private Sub FormTouch_Pay_MouseClick(sender As Object, e As MouseEventArgs) Handles Me.MouseClick
        ' A click on the control while it is disabled dismisses it.
        If (Not Me.Enabled) Then
            Me.Hide()
        End If
    End Sub

    ''' <summary>
    ''' Puts the full total on the chosen tender and zeros the rest. Each assignment triggers a
    ''' recalculation, and focus moves to OK so Enter confirms.
    ''' </summary>
    Private Sub calcOne(useCash As Boolean, useVisa As Boolean, useOthers As Boolean, useVouchers As Boolean)
        TextBoxCash.Text = If(useCash, TextBoxTTOTAL.Text, "0")
        TextBoxVISA.Text = If(useVisa, TextBoxTTOTAL.Text, "0")
        TextBoxOthers.Text = If(useOthers, TextBoxTTOTAL.Text, "0")
        TextBoxVouchers.Text = If(useVouchers, TextBoxTTOTAL.Text, "0")
        Me.ButtonPayOk.Focus()
    End Sub

    ''' <summary>
    ''' The confirmation prompt is in Spanish when S.Language is "es-ES" and in Chinese otherwise;
    ''' Yes puts the whole total on cash. The other tender labels follow the same pattern.
    ''' </summary>
    Private Sub LabelCash_Click(sender As Object, e As EventArgs) Handles LabelCash.Click
        If S.Language = "es-ES" Then
            If MsgBox("Pago con efectivo？", MsgBoxStyle.YesNo, "Forma de pago") = MsgBoxResult.Yes Then calcOne(True, False, False, False)
        Else
            If MsgBox("使用现金付款？", MsgBoxStyle.YesNo, "付款方式") = MsgBoxResult.Yes Then calcOne(True, False, False, False)
        End If
    End Sub

    Private Sub LabelVISA_Click(sender As Object, e As EventArgs) Handles LabelVISA.Click
        If S.Language = "es-ES" Then
            If MsgBox("Pago con VISA？", MsgBoxStyle.YesNo, "Forma de pago") = MsgBoxResult.Yes Then calcOne(False, True, False, False)
        Else
            If MsgBox("使用VISA付款？", MsgBoxStyle.YesNo, "付款方式") = MsgBoxResult.Yes Then calcOne(False, True, False, False)
        End If
    End Sub

    Private Sub LabelOthers_Click(sender As Object, e As EventArgs) Handles LabelOthers.Click
        If S.Language = "es-ES" Then
            If MsgBox("Pago con otros？", MsgBoxStyle.YesNo, "Forma de pago") = MsgBoxResult.Yes Then calcOne(False, False, True, False)
        Else
            If MsgBox("使用其他付款方式？", MsgBoxStyle.YesNo, "付款方式") = MsgBoxResult.Yes Then calcOne(False, False, True, False)
        End If
    End Sub

    Private Sub LabelVouchers_Click(sender As Object, e As EventArgs) Handles LabelVouchers.Click
        If S.Language = "es-ES" Then
            If MsgBox("Pago con cupon？", MsgBoxStyle.YesNo, "Forma de pago") = MsgBoxResult.Yes Then calcOne(False, False, False, True)
        Else
            If MsgBox("使用饭票付款方式？", MsgBoxStyle.YesNo, "付款方式") = MsgBoxResult.Yes Then calcOne(False, False, False, True)
        End If
    End Sub

    ''' <summary>
    ''' One-shot preset. All boxes are zeroed first so earlier entries don't add up, then the total
    ''' goes to the tender named by PayFormat (unknown values fall to cash), and the result is
    ''' recalculated.
    ''' </summary>
    Private Sub TimerFocus_Tick(sender As Object, e As EventArgs) Handles TimerFocus.Tick
        Me.TimerFocus.Enabled = False

        TextBoxCash.Text = "0"
        TextBoxVISA.Text = "0"
        TextBoxOthers.Text = "0"
        TextBoxVouchers.Text = "0"

        Select Case PayFormat
            Case PayFormats.VISA
                TextBoxVISA.Text = TextBoxTTOTAL.Text
                TextBoxVISA.Focus()
            Case PayFormats.PayOthers
                TextBoxOthers.Text = TextBoxTTOTAL.Text
                TextBoxOthers.Focus()
            Case PayFormats.Vouchers
                TextBoxVouchers.Text = TextBoxTTOTAL.Text
                TextBoxVouchers.Focus()
            Case Else
                TextBoxCash.Text = TextBoxTTOTAL.Text
                TextBoxCash.Focus()
        End Select
        caculator_total()
    End Sub

    ''' <summary>
    ''' Lets the operator hide the control before TimerHide fires, stopping both timers.
    ''' </summary>
    Private Sub ButtonHide_Click(sender As Object, e As EventArgs) Handles ButtonHide.Click
        TimerCdown.Enabled = False
        TimerHide.Enabled = False
        ButtonHide.Visible = False
        Me.Hide()
    End Sub

    ''' <summary>
    ''' The order of steps matters: recalculate, validate, print, write the order, update stock,
    ''' reset state, then start the hide timers.
    ''' </summary>
    Private Async Sub ButtonPayOk_Click(sender As Object, e As EventArgs) Handles ButtonPayOk.Click

        Try
            ' Recalculating first makes the tender fields match the boxes. A negative change means
            ' an underpayment and stops here.
            caculator_total()
            If TextBoxChange.Text.ToDecimal() < 0 Then Exit Sub
            Try
                Dim payModeText As String = ""
                ' With EnableReturnProducts on, negative totals such as refunds are allowed and
                ' only a total text of exactly "0" is refused. Otherwise any negative total is
                ' refused.
                If (service.GetConfigBool(ConfigKey.EnableReturnProducts)) Then
                    If TextBoxTTOTAL.Text = "0" Then Exit Sub
                Else
                    If TextBoxTTOTAL.Text.ToDecimal() < 0 Then Exit Sub
                End If
                ' Builds one marker per non-zero tender; for example, cash 20 plus VISA 5.50 gives
                ' "Dinero.VISA.".
                If (Cash <> 0) Then payModeText = "Dinero."
                If (VISA <> 0) Then payModeText &= "VISA."
                If (PayOthers <> 0) Then payModeText &= "Otros."
                If (Vouchers <> 0) Then payModeText &= "Cupon."

                Dim forceTicketBaiPrint = False
                ' When a TicketBAI code is configured, the ticket must print if the order has no
                ' e-invoice UUID yet, meaning a blank value or "0".
                If Not String.IsNullOrEmpty(S.TicketBAICode) Then
                    Dim inv = service.查询电子发票EInvoiceUUID(Pay_OrderID.ToInt())
                    forceTicketBaiPrint = String.IsNullOrWhiteSpace(inv) OrElse inv = "0"
                End If

                ' PrintAuto is always evaluated first, told whether VISA was used. The ticket
                ' prints if PrintAuto returns true, if printing is forced, or if the print box is
                ' ticked.
                If service.PrintAuto(Pay_OrderID.ToInt(), If(VISA <> 0, True, False), False, My.Settings.miniFace.ToInt()) OrElse forceTicketBaiPrint OrElse CheckBoxPrn.Checked Then
                    Await ClassPrintTicket.PrintIt(PrintType.ticket, Pay_OrderID.ToString, "", True)
                End If

                FormRes.LabelOrderID.Text = service.OrderLabelOrderID(Pay_OrderID.ToInt())

                Dim dateClause = ""
                ' Between midnight and 05:00 with ReportDelay5h set, the dates move back Hour+1
                ' hours into the previous day. For example, 02:30 becomes 23:30 the day before,
                ' written in ISO "s" format.
                If (Now.Hour < 5 AndAlso service.GetConfigBool(ConfigKey.ReportDelay5h)) Then
                    dateClause = ", [OrderDate] = '" & Now.AddHours(-Now.Hour - 1).ToString("s") & "', [RequiredDate] = '" & Now.AddHours(-Now.Hour - 1).ToString("s") & "'"
                Else
                End If
                ' The invariant culture keeps decimal points in the SQL number literals whatever
                ' the machine's locale.
                Dim sql = String.Format(Globalization.CultureInfo.InvariantCulture, "UPDATE  Orders SET Status = N'已结账', PayMode = '{0}', Cash = {1}, VISA = {2}, PayOthers = {3},Vouchers = {4}, TaxInclude = 'True' {5} WHERE   (OrderID = {6})", payModeText, Cash, VISA, PayOthers, Vouchers, dateClause, Pay_OrderID.ToInt())
                SQL_quiry1(sql)

                ' Adds each detail line's quantity to Products.UnitsOnOrder, matching on usercode.
                sql = String.Format("update Products  
                                SET Products .UnitsOnOrder = Products .UnitsOnOrder + o.Quantity 
                                FROM 
                                    [Order Details] o 
                                  JOIN 
                                    Products  ON Products .usercode = o.usercode  
                                WHERE 
                                    o.OrderID = {0}", Pay_OrderID.ToInt())
                SQL_quiry1(sql)

                Me.TextBoxCash.Focus()
                ' Default and preview modes return the main screen to its first tab; other modes
                ' clear the split-ticket order id.
                If (Pay_mode = PayModes.默认 OrElse Pay_mode = PayModes.打印预览) Then
                    FormRes.TabControlMain.SelectedIndex = 0
                Else
                    G.Global_OrderID_SplitTicket = ""
                End If

                ' Resets for the next order. Pay_result 1 tells callers the payment succeeded.
                Pay_OrderID = ""
                Pay_mode = PayModes.默认
                Pay_result = 1
                If service.GetConfigBool(ConfigKey.PrintCajonEnable) Then
                    Printer_ESC_POS.Prn_pulse(G.CFG_Printer) '--- Open  drawer
                End If

                '-----Timer ----------
                Try
                    ' The countdown length follows TimerHide; an 8000 ms interval gives 8 seconds.
                    cdown = (TimerHide.Interval / 1000).ToInt()
                Catch ex As Exception
                End Try
                ButtonHide.Visible = True
                TimerCdown.Enabled = True : TimerHide.Enabled = True
                ' Disabling OK and the panel blocks a second payment of the same order while the
                ' control waits to hide.
                ButtonPayOk.Enabled = False
                PanelPayCtrl.Enabled = False
            Catch EX As Exception
                ' Failures after validation are reported in a message box. The outer Catch
                ' silently drops errors from the recalculation and validation steps.
                MsgBox("PayFinal() failed" & EX.Message)
            End Try

        Catch ex As Exception
        End Try
    End Sub
End Class
