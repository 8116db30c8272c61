' Loads product rows into an editable grid from an Excel file or from an external restaurant
' database, and saves them in bulk through an import service. Both loaders fill the shared Items
' binding list, which the grid shows and which the save reads. An Excel load normally merges with
' the rows already there, so edited rows whose barcodes the file lacks are kept. Saving runs on
' two background tasks: one imports, and the other polls the service's counters each second and
' appends them to the log box until the import clears the shared cancellation source. Export
' writes whatever the grid is bound to onto the desktop.
Imports System.ComponentModel
Imports System.Dynamic
Imports DORVOLIO.Models
Imports DORVOLIO.Restaurant
Imports DORVOLIO.Restaurant.Service
Imports DORVOLIO.Services
Imports FreeSql.Internal
Imports MiniExcelLibs

Public Class FormImportDatas
    Dim service As New Rservice
    Dim _externalDatasService As New DORVOLIO.Restaurant.Service.ExternalDatasService
    Protected _ImportExportServicePrivate As New ImportExportServiceT(Of ProductsImportRes)
    ''' <summary>
    ''' Last set fetched by 博浩餐饮商品; it stays Nothing until that path succeeds, hence the
    ''' null-conditional Clear in 清空.
    ''' </summary>
    Public Property ItemsAll As List(Of ProductsImportRes) = Nothing
    ''' <summary>
    ''' Bound to the grid in Load; it is the default batch for 批量添加商品资料 and the fallback list when
    ''' an Excel import merges.
    ''' </summary>
    Public Property Items As New BindingList(Of ProductsImportRes)
    Dim UploadFileName As String
    Dim ip As String = "localhost"
    Dim db As String = "bohaosupermarket"
    Dim uid As String = Nothing
    Dim pwd As String = Nothing
    Dim constr As String
    ''' <summary>
    ''' Never cancelled here; a save run stops its log loop by setting this field to Nothing, and
    ''' closing the form does the same.
    ''' </summary>
    Public Property cts执行添加 As New Threading.CancellationTokenSource
    Private Sub FormImportDatas_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ClassDGV.InitGV("DgvProducts", False, Nothing, Nothing, G.dpirate, AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right, 41, 23, 8, True, DgvProducts)
        '利用BingdingList必需再加滚动条
        DgvProducts.DataSource = Items
    End Sub

    Private Sub btn导入Excel_Click(sender As Object, e As EventArgs) Handles btn导入Excel.Click
        导入商品资料()
    End Sub
    Private Sub btn导入博浩_Click(sender As Object, e As EventArgs) Handles btn导入博浩.Click
        博浩餐饮商品()
    End Sub
    Private Sub btn长城_Click(sender As Object, e As EventArgs) Handles btn长城.Click
    End Sub
    Private Sub btn清空_Click(sender As Object, e As EventArgs) Handles btn清空.Click
        清空()
    End Sub
    Private Sub btn保存编辑_Click(sender As Object, e As EventArgs) Handles btn保存编辑.Click
        批量添加商品资料()
    End Sub

    Public Shared Function SmartCombine(fallback As BindingList(Of ProductsImportRes), translated As IEnumerable(Of ProductsImportRes)) As IEnumerable(Of ProductsImportRes)
        ' Items from translated come first, then fallback items whose BarCode is not in
        ' translated. Example: fallback A,B and translated B,C give B (new),C,A. Duplicates inside
        ' translated are kept, and a translated item with a null BarCode matches only fallback items
        ' whose BarCode is also null.
        Return translated.Concat(fallback.Where(Function(p) Not translated.Any(Function(x) Object.Equals(x.BarCode, p.BarCode))))
    End Function

    Private Sub 显示数据和导出(Of T As {New, Class})(alist As IEnumerable(Of T), name As String)
        Me.DgvProducts.DataSource = alist
        MsgBox("执行完成")
    End Sub

    Sub 清空()
        Me.DgvProducts.DataSource = Nothing
        Me.ItemsAll?.Clear()
        Me.Items.Clear()
        Me.DgvProducts.DataSource = Me.Items
    End Sub

    ''' <summary>
    ''' Yes reuses the current ip/db/uid/pwd fields, No prompts for all four and stores them so a
    ''' later Yes reuses them, and Cancel returns Nothing, which the caller treats as abort.
    ''' </summary>
    Function MakeBritelixConRes() As String

        Dim result = MsgBox(String.Format("使用默认连接{0}吗?", ip), MsgBoxStyle.YesNoCancel) 'MsgBoxResult YesNoCancel跟yesno一样false
        Dim con As String = Nothing
        If result = MsgBoxResult.Yes Then
            con = Britelix.Res.BritelixCon(ip, db, uid, pwd)
        ElseIf result = MsgBoxResult.No Then
            ip = InputBox("默认localhost回车确认", "IP (默认本机 localhost,可改为ip例如 192.168.1.111)", "localhost")
            db = InputBox("默认回车确认", "数据库 (默认 dalsavextaurant)", "dalsavextaurant")
            uid = InputBox("默认回车确认", "用户名(留空用默认)", Nothing)
            pwd = InputBox("默认回车确认", "密码(留空用默认)", Nothing)
            ' Typing test as the IP ignores the other prompts and uses a fixed connection.
            If ip = "test" Then
                con = Britelix.Res.BritelixCon("203.0.113.10", "dalsavextaurant", "demo_odbc_user", Nothing)
            Else
                con = Britelix.Res.BritelixCon(ip, db, uid, pwd)
            End If
        Else
            con = Nothing
        End If
        Return con
    End Function
    Function BritelixProdtctRes() As IEnumerable(Of ProductsImportRes)
        Try
            Dim britelixConstring = MakeBritelixConRes()
            ' A cancelled connection dialog ends the read quietly with Nothing.
            If britelixConstring Is Nothing Then Return Nothing
            Me.Text = "读取中..."
            Dim ItemsAll As IEnumerable(Of ProductsImportRes) = _externalDatasService.BritelixProdtctRes(britelixConstring, Nothing)
            ' Count enumerates the returned sequence, so a lazy query runs here.
            Me.Text = String.Format("资料导入,记录[{0}]", ItemsAll.Count)
            Return ItemsAll
        Catch ex As Exception
            MsgBox("读取出错:" & ex.Message)
            Return Nothing
        End Try
    End Function

    Sub 博浩餐饮商品()
        Try
            Dim ItemsAll As IEnumerable(Of ProductsImportRes) = BritelixProdtctRes()
            ' Nothing covers a cancelled dialog or a read error already reported, so this second
            ' message also appears after those.
            If ItemsAll Is Nothing OrElse Not ItemsAll.Any Then
                MsgBox("生成出错:数据链接不对或者数据为空")
                Exit Sub
            End If
            Me.ItemsAll = ItemsAll
            ' The grid is unbound while the list is filled, as in 清空 (显示数据和导出 binds it again).
            Me.DgvProducts.DataSource = Nothing
            Items.Clear()
            For Each item In ItemsAll
                Items.Add(item)
            Next
            Me.Text = String.Format("资料导入,记录[{0}]", ItemsAll.Count)
            显示数据和导出(ItemsAll, "博浩商品")
        Catch ex As Exception
            MsgBox("生成出错:" & ex.Message)
        End Try
    End Sub

    Private Sub FormImportDatas_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Setting the field to Nothing makes a running log loop end at its next check.
        cts执行添加?.Dispose()
        cts执行添加 = Nothing
    End Sub

    Private Sub btn导出_Click(sender As Object, e As EventArgs) Handles btn导出.Click
        Try
            Dim exportPath = IO.Path.Combine(My.Computer.FileSystem.SpecialDirectories.Desktop, "导出.xlsx")
            ' The header row is written and an existing 导出.xlsx on the desktop is overwritten; the
            ' sheet type follows the .xlsx extension.
            MiniExcel.SaveAs(exportPath, Me.DgvProducts.DataSource, True, "Sheet1", ExcelType.UNKNOWN, Nothing, True)
            MsgBox("导出到桌面成功")
            exportPath.Locatefile()
        Catch ex As Exception
            MsgBox("导出失败," & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Async Sub runs fire-and-forget from the click, so every failure must be caught inside. The
    ''' default False keeps the current rows and merges.
    ''' </summary>
    Async Sub 导入商品资料(Optional 不保留现有列表 As Boolean = False)

        If Me.OpenFileDialog1.ShowDialog = DialogResult.OK Then
            Me.UploadFileName = Me.OpenFileDialog1.FileName
            Me.Text = "读取中..."
            Try
                Dim ItemsAll As IEnumerable(Of ProductsImportRes) = Await MiniExcel.QueryAsync(Of ProductsImportRes)(Me.UploadFileName, Nothing, ExcelType.UNKNOWN, "A1", Nothing, Nothing) '读取文件换成一个list列表，array
                If ItemsAll Is Nothing Then
                    MsgBox("文件导入失败")
                    Me.Text = String.Format("资料导入,记录[{0}]", Me.DgvProducts.RowCount)
                    Exit Sub
                End If
                Me.Text = String.Format("资料导入,记录[{0}]", ItemsAll.Count)
                Dim mergedItems As IEnumerable(Of ProductsImportRes)
                If 不保留现有列表 Then
                    mergedItems = ItemsAll
                Else
                    '智能合并,更新编辑后的列表和itemall重新导入的列表
                    mergedItems = SmartCombine(Me.Items, ItemsAll).ToList()
                End If
                ' The grid is unbound while the list is filled, then bound back, as in 清空.
                Me.DgvProducts.DataSource = Nothing
                Me.Items.Clear()
                For Each item In mergedItems
                    Me.Items.Add(item)
                Next
                Me.DgvProducts.DataSource = Me.Items
                MsgBox("文件导入完毕")
            Catch ex As Exception
                MsgBox("文件导入失败:" & ex.Message)
                Me.Text = String.Format("资料导入,记录[{0}]", Me.DgvProducts.RowCount)
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Returns right after starting two unawaited tasks, so the save finishes in the background; UI
    ''' updates go through Invoke because both tasks run off the UI thread.
    ''' </summary>
    Sub 批量添加商品资料(Optional ByVal itemsBatch As List(Of ProductsImportRes) = Nothing)

        '执行添加商品
        Text = "执行添加中,请稍等片刻..."
        ' With no batch passed, a snapshot of the grid list is taken, so edits made during the
        ' save do not change what is imported.
        itemsBatch = If(itemsBatch, Items.ToList)

        If itemsBatch Is Nothing OrElse Not itemsBatch.Any Then
            MsgBox("记录0,无法添加")
            Return '必需加return
        End If

        '每次点执行都要重建
        If cts执行添加 IsNot Nothing Then cts执行添加.Dispose()
        cts执行添加 = New Threading.CancellationTokenSource
        Dim cts本次 = cts执行添加

        '后台TaskRun开始吧消息传回ui主线程
        Dim tDisplyLogInfo = Task.Run(
            Async Function()
                Do
                    ' Once the field is Nothing, an already cancelled token is passed, so the
                    ' delay ends in cancellation and the loop stops without waiting a further
                    ' second.
                    Await Task.Delay(TimeSpan.FromSeconds(1), If(cts执行添加?.Token, New Threading.CancellationToken(True)))
                    ' Checked again after the delay because the import may have cleared the field
                    ' while waiting; missing or cancelled counts as stop.
                    If Not If(cts执行添加?.IsCancellationRequested, True) Then
                        Invoke(Sub()
                                   TextBoxLog.Text &= Environment.NewLine &
                                       $"提示: 执行中=> Info: {_ImportExportServicePrivate.ImportProductsMessage},添加 {_ImportExportServicePrivate.counts} , 更新 {_ImportExportServicePrivate.modifycounts},  失败 {_ImportExportServicePrivate.faildcounts}"
                                   If Not String.IsNullOrWhiteSpace(_ImportExportServicePrivate.ImportProductsErrorMessage) Then
                                       TextBoxLog.Text &= Environment.NewLine & _ImportExportServicePrivate.ImportProductsErrorMessage
                                   End If
                               End Sub)
                    End If
                Loop While Not If(cts执行添加?.IsCancellationRequested, True)
            End Function)


        '批量添加到数据库
        Dim tAdd = Task.Run(Async Function()
                                Dim listcounts As List(Of Integer)
                                ' The service's own Force flags are passed back to it. By the log
                                ' text the result holds added, updated, failed, and
                                ' already-existing counts at indices 0 to 3.
                                listcounts = Await _ImportExportServicePrivate.ImportProducts(itemsBatch, _ImportExportServicePrivate.ForceUpdate, _ImportExportServicePrivate.ForceClean, _ImportExportServicePrivate.ForceUpdateColor)
                                Invoke(Sub()
                                           TextBoxLog.Text &= Environment.NewLine &
                                           $"提示: 操作成功=> Info: {_ImportExportServicePrivate.ImportProductsMessage}, 添加 {listcounts(0)} ,  更新 {listcounts(1)},  失败 {listcounts(2)}, {If(listcounts(3) > 0, $" 已存在不重复添加 {listcounts(3)}", "")}"
                                           If Not String.IsNullOrWhiteSpace(_ImportExportServicePrivate.ImportProductsErrorMessage) Then
                                               TextBoxLog.Text &= Environment.NewLine & _ImportExportServicePrivate.ImportProductsErrorMessage
                                           End If
                                       End Sub)
                                ' Cleared only if no later click has replaced the field with its
                                ' own source; a newer run's source is left alone, and its log loop
                                ' keeps going.
                                If cts执行添加 Is cts本次 Then cts执行添加 = Nothing
                                ' This run's own source is disposed whether or not the field still
                                ' pointed to it.
                                cts本次.Dispose()
                                Await Task.Delay(1000)
                                Invoke(Sub()
                                           Me.Text = "完成资料导入"
                                       End Sub)
                            End Function)
    End Sub
End Class
