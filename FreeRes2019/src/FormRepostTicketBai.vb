' Queries TicketBAI VAT reports for a chosen date range through an Rservice instance and shows
' them in one of two grids, picked by the selected tab. The query handler stores each successful
' result in the report fields. The export handler writes whichever of those matches the current
' tab to an Excel file on the desktop. An export therefore reflects the last successful query for
' that tab, not the dates currently in the pickers.
Imports DORVOLIO.EnumsRes
Imports DORVOLIO.Restaurant
Imports DORVOLIO.TicketBAI
Imports DORVOLIO.TicketBAI.Modelos
Imports DORVOLIO.TicketBAI.Service
Imports MiniExcelLibs
Imports MiniExcelLibs.OpenXml

Public Class FormRepostTicketBai
    Dim service As New Rservice
    Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub
    Private Sub FormRepostTicketBai_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Defaults the start of the range to the first day of the current month, so any day in
        ' March gives March 1.
        Me.DateStart.Value = New Date(Now.Year, Now.Month, 1)
        ClassDGV.InitGV("dgvMounth", False, New Point(), New Size(), G.dpirate, AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right, 41, 23, 8, True, Me.dgvMounth)
        ClassDGV.InitGV("DgvProducts", False, New Point(), New Size(), G.dpirate, AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right, 41, 23, 8, True, Me.DgvProducts)

    End Sub

    ''' <summary>
    ''' Hold the latest successful results of each tab's query; a failed query clears the grid but
    ''' leaves these unchanged.
    ''' </summary>
    Dim report As New List(Of TicketBai_InformesDeIvaBase)
    Dim report2 As New TicketBai_InformesDeIva

    Private Sub btn导出_Click(sender As Object, e As EventArgs) Handles btn导出.Click
        Try
            ' The file name is fixed and SaveAs is called with overwrite enabled, so each export
            ' replaces the previous file.
            Dim path As String = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Desktop, "导出TB.xlsx")
            Dim cfg = New OpenXmlConfiguration() With {.TableStyles = TableStyles.Default, .AutoFilter = False}

            If Me.TabControl1.SelectedIndex = 0 Then
                MiniExcel.SaveAs(path, report, True, "Sheet1", ExcelType.UNKNOWN, cfg, True)
            Else
                MiniExcel.SaveAs(path, report2.Detalles, True, "Sheet1", ExcelType.UNKNOWN, cfg, True)
            End If
            MsgBox("导出到桌面成功", MsgBoxStyle.OkOnly, "FreeRes2025")
            path.Locatefile()
        Catch ex As Exception
            MsgBox("导出失败," & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' The query button is disabled before the await and re-enabled at the end; both branches catch
    ''' their exceptions, so a failed query still re-enables it.
    ''' </summary>
    Private Async Sub btn查询_Click(sender As Object, e As EventArgs) Handles btn查询.Click

        ' 检查TicketBAI设置
        If String.IsNullOrEmpty(service.GetConfig(ConfigKey.TicketBAICode)) Then
            ' Reached when no TicketBAI code is configured; the form closes instead of querying.
            MsgBox("设置不符合要求", MsgBoxStyle.OkOnly, "FreeRes2025")
            Me.Close()
            Exit Sub
        End If

        ' 禁用按钮防止重复点击
        Me.btn查询.Enabled = False
        If Me.TabControl1.SelectedIndex = 0 Then
            Try
                Dim rls = Await service.Get_InformesDeIvaBase(Me.DateStart.Value, Me.DateEnd.Value)
                report = rls
                Me.dgvMounth.DataSource = rls
            Catch ex As Exception

                Me.dgvMounth.DataSource = Nothing

                MsgBox($"查询出错: {ex.Message}", MsgBoxStyle.OkOnly, "FreeRes2025")
            End Try
        Else
            Try
                ' 查询选定日期范围的TicketBAI
                Dim rls = Await service.Get_InformesDeIva(Me.DateStart.Value, Me.DateEnd.Value)
                ' 显示结果
                Me.TextBoxLog.Text = rls.Item1
                ' Item1 carries log text and Item2 the report whose Detalles feed both the grid
                ' and the export.
                report2 = rls.Item2
                Me.DgvProducts.DataSource = report2.Detalles

                '显示报告
                Me.TextBoxTitle.Text = $"Nombre: {rls.Item2.Nombre}{vbNewLine}Nº de facturas: {rls.Item2.N_facturas}{vbNewLine}"
            Catch ex As Exception
                ' 处理查询过程中的错误
                Me.TextBoxLog.Text = ex.Message
                Me.DgvProducts.DataSource = Nothing
                MsgBox($"查询出错: {ex.Message}", MsgBoxStyle.OkOnly, "FreeRes2025")
            End Try
        End If

        ' 重新启用按钮
        Me.btn查询.Enabled = True
    End Sub
End Class
