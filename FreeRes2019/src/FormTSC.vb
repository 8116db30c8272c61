''' <summary>
''' Settings of the TSC label printer (btnTscLabel, ClassPrintTicket.PrintTscLabel): whether the label button
''' is shown, and the barcode and price printed on the labels; "Test" prints one label.
''' </summary>
Public Class FormTSC
    Inherits Form

    Friend WithEvents CheckBoxActive As New CheckBox With {.Text = "TSC", .AutoSize = True}
    Friend WithEvents TextBoxBarcode As New TextBox With {.Width = 160}
    Friend WithEvents NumericPrice As New NumericUpDown With {.DecimalPlaces = 2, .Maximum = 100000, .Width = 100}
    Friend WithEvents btnTest As New Button With {.Text = "Test", .AutoSize = True}

    Sub New()
        Me.Text = "TSC"
        Me.ClientSize = New Size(300, 150)
        Dim flp As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .FlowDirection = FlowDirection.TopDown, .Padding = New Padding(8)}
        flp.Controls.AddRange({CheckBoxActive, New Label With {.Text = "Barcode", .AutoSize = True}, TextBoxBarcode,
                               New Label With {.Text = "Precio", .AutoSize = True}, NumericPrice, btnTest})
        Me.Controls.Add(flp)
        ' With OnPropertyChanged, each edit is written to My.MySettings.Default at once. That is
        ' how btnTest_Click reads the values on screen even before the form closes.
        CheckBoxActive.DataBindings.Add("Checked", My.MySettings.Default, "ActiveTscLabel", True, DataSourceUpdateMode.OnPropertyChanged)
        TextBoxBarcode.DataBindings.Add("Text", My.MySettings.Default, "tscTestBarcode", True, DataSourceUpdateMode.OnPropertyChanged)
        NumericPrice.DataBindings.Add("Value", My.MySettings.Default, "tscTestPrice", True, DataSourceUpdateMode.OnPropertyChanged)
    End Sub

    Private Sub btnTest_Click(sender As Object, e As EventArgs) Handles btnTest.Click
        ' The price setting is passed as text through an implicit conversion into the String
        ' array.
        WindowsFormsPrint.TSCLIB_DLL.printBarCode(New String() {"Test", My.Settings.tscTestBarcode, My.Settings.tscTestPrice, "1", ""}, Nothing)
    End Sub

    Private Sub FormTSC_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' Save goes through UserSettingsFile, which rewrites FreeRes2019.exe.user.ini only when a
        ' value changed.
        My.Settings.Save()
        ' The main form's label button appears or hides at once, following the checkbox.
        FormRes.btnTscLabel.Visible = My.Settings.ActiveTscLabel
    End Sub
End Class
