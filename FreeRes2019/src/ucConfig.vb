' Shows and edits one configuration setting. SetItem loads a record, showing a check box for
' Boolean settings and a text box for the rest, and records its key name and ID. An edit then
' writes the record through service.UpdateConfig, merges the new value into service.cfgs under the
' key name, and re-reads three values on S. The loading flag blocks saving while controls are
' filled from code, and an empty cfgID blocks it for rows cleared by HideItem. Number settings
' must match the pattern before focus can leave the text box.
Imports System.ComponentModel
Imports DORVOLIO.EnumsRes
Imports Newtonsoft.Json.Linq
Public Class UcConfig
    Public cfgID As String
    ''' <summary>
    ''' Starts True so changes raised while the controls are being filled save nothing. InitItem and
    ''' HideItem set it back to False at their end.
    ''' </summary>
    Public loading As Boolean = True

    Public keyname As String
    Public cfgTableName As String = "configWeb"

    Dim service As New DORVOLIO.Restaurant.Rservice

    Public item As New DORVOLIO.Models.Entity.configWeb
    ''' <summary>
    ''' One or more digits, optionally followed by a dot and exactly one digit. "12" and "12.5"
    ''' match, while "12.50", "12." and "-3" do not.
    ''' </summary>
    Const pattern As String = "^\d+(\.\d)?$"

    Private Sub kevalue_TextChanged(sender As Object, e As EventArgs) Handles kevalue.TextChanged

        If loading Then
            Exit Sub
        End If
        If cfgID = "" Then
            Exit Sub
        End If
        ' The text is stored and merged exactly as typed.
        Dim val = kevalue.Text
        item.kevalue = val
        service.UpdateConfig(item)
        ' Merging a one-property object adds the key to service.cfgs or replaces its value there.
        Dim add As New JObject
        add.Add(New JProperty(keyname, val))
        service.cfgs.Merge(add)

        ' These three values are re-read after every edit, whichever key changed.
        S.EInvoiceCode = service.GetConfig(ConfigKey.EInvoiceCode)
        S.TicketBAICode = service.GetConfig(ConfigKey.TicketBAICode)
        S.TicketBAI_API = service.GetConfig(ConfigKey.TicketBAI_API)

    End Sub

    Private Sub CheckBox1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBox1.CheckedChanged
        If loading Then
            Exit Sub
        End If
        If cfgID = "" Then
            Exit Sub
        End If

        ' The record gets "True" or "False" from Boolean.ToString, while cfgs gets "1" or "0".
        item.kevalue = CheckBox1.Checked.ToString
        service.UpdateConfig(item)

        Dim add As New JObject
        add.Add(New JProperty(keyname, If(CheckBox1.Checked, "1", "0")))
        service.cfgs.Merge(add)
        S.EInvoiceCode = service.GetConfig(ConfigKey.EInvoiceCode)
        S.TicketBAICode = service.GetConfig(ConfigKey.TicketBAICode)
        S.TicketBAI_API = service.GetConfig(ConfigKey.TicketBAI_API)

    End Sub

    Private Sub Me_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ModuleMain.ForeachPanelControls(Me)

    End Sub

    ''' <summary>
    ''' Sets only the key, ID and description; it neither replaces item nor shows a value.
    ''' </summary>
    Public Sub InitItem(item As DORVOLIO.Models.Entity.configWeb)
        Me.SuspendLayout()
        loading = True
        keyname = item.keyname
        cfgID = item.ID.ToString

        Me.Descr.Text = item.Descr

        loading = False
        Me.ResumeLayout()
    End Sub
    Public Sub SetItem(item As DORVOLIO.Models.Entity.configWeb)
        Me.SuspendLayout()
        Me.item = item
        loading = True
        keyname = item.keyname
        cfgID = item.ID.ToString
        Me.Descr.Text = item.Descr
        Me.cfgTableName = cfgTableName

        If item.KeyType = KeyType.Boolean Then
            kevalue.Visible = False
            CheckBox1.Visible = True
            ' The string converts to Boolean by Visual Basic rules, so "True" and "1" check the
            ' box and "False" and "0" clear it.
            CheckBox1.Checked = item.kevalue
        ElseIf item.KeyType = KeyType.Number Then
            CheckBox1.Visible = False
            kevalue.Visible = True
            kevalue.Text = item.kevalue
        Else
            CheckBox1.Visible = False
            kevalue.Visible = True
            kevalue.Text = item.kevalue

        End If
        Me.ResumeLayout()
    End Sub
    ''' <summary>
    ''' An empty cfgID keeps later edits in this row from being saved; the row keeps no setting, so its
    ''' emptied text is not checked as the number a setting of KeyType 1 needs.
    ''' </summary>
    Public Sub HideItem()
        Me.SuspendLayout()
        loading = True
        cfgID = ""
        item = New DORVOLIO.Models.Entity.configWeb
        Me.Descr.Text = ""
        kevalue.Visible = True
        CheckBox1.Visible = False

        kevalue.Text = ""
        loading = False
        Me.ResumeLayout()

    End Sub

    ''' <summary>
    ''' For Number settings, a failed match cancels the event so focus stays in the box, and a
    ''' message in three languages is shown.
    ''' </summary>
    Private Sub kevalue_Validating(sender As Object, e As CancelEventArgs) Handles kevalue.Validating
        If item.KeyType = KeyType.Number Then
            If System.Text.RegularExpressions.Regex.IsMatch(kevalue.Text, pattern) = False Then
                e.Cancel = True
                kevalue.Focus()
                MessageBox.Show(String.Format("请输入数字{0}Por favor ingrese un número valido{1}Please enter a valid number", Environment.NewLine, Environment.NewLine))
            End If

        End If
    End Sub


End Class
