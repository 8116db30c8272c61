' Builds report screens in a FlowLayoutPanel and exports report data to Excel files on the
' desktop. loadReportDay and loadReportDIY fetch data through Rservice, fill the panel with one
' UcReportDay control per row, and keep what they fetched in shared fields. ExportReport and
' ExportReportDIY write that kept data with MiniExcel, so a load must run before its export or the
' export does nothing. loadReportDayDetalis shows the lines of one order and keeps nothing for
' export.
Imports System.IO
Imports DORVOLIO.ObjectExtensions
Imports DORVOLIO.Models.Dto
Imports DORVOLIO.Restaurant

Public Class ClassReport

    ''' <summary>
    ''' Turns the report kept by the last loadReportDay call into flat export rows, appends a TOTAL
    ''' row, saves them to the desktop as the report type name plus .xlsx, then reports success and
    ''' locates the file.
    ''' </summary>
    Public Shared Sub ExportReport()
        Try

            ' Nothing is stored until loadReportDay has run, so before that the export silently
            ' does nothing.
            If itemsResReportFull IsNot Nothing Then
                Dim items As New List(Of ResReportExport)
                itemsResReportFull.ResReport.ForEach(Sub(item)
                                                         ' A null InvoiceTitle becomes an empty Title, and
                                                         ' Factura uses the electronic invoice number unless
                                                         ' it is empty or whitespace, in which case it falls
                                                         ' back to FacturaIDStr.
                                                         items.Add(New ResReportExport With {
                                                             .Date = item.OrderDateStrES,
                                                             .Title = If(item.InvoiceTitle, ""),
                                                             .Factura = If(String.IsNullOrWhiteSpace(item.EInvoiceNumber), item.FacturaIDStr, item.EInvoiceNumber),
                                                             .Mesa = If(item.ShipCity <> item.CustomerID, item.ShipCity, item.CustomerID),
                                                             .Cash = item.Cash,
                                                             .VISA = item.VISA,
                                                             .PayOthers = item.PayOthers,
                                                             .Vouchers = item.Vouchers,
                                                             .SubTotal = item.SubTotal
                                                             })
                                                     End Sub)
                ' First throws on an empty ResReportTotal, which the catch then shows as an export
                ' failure; only the first total row is used.
                Dim total As ResReportTotal = itemsResReportFull.ResReportTotal.First
                ' Date is blank and Mesa carries the TOTAL label, so the sum row stands apart
                ' below the data rows; Title and Factura stay unset.
                items.Add(New ResReportExport With {
                          .Date = "",
                          .Mesa = "TOTAL",
                          .Cash = total.Cash,
                          .VISA = total.VISA,
                          .PayOthers = total.PayOthers,
                          .Vouchers = total.Vouchers,
                          .SubTotal = total.SubTotal
                          })
                ' The file is named after 报表类型, so each export of the same report type replaces
                ' the previous file.
                Dim pathFile = Path.Combine(My.Computer.FileSystem.SpecialDirectories.Desktop, itemsResReportFull.报表类型.ToString & ".xlsx")
                ' printHeader True writes a header row, and the final True lets MiniExcel
                ' overwrite an existing file instead of failing.
                MiniExcelLibs.MiniExcel.SaveAs(pathFile, items, True, "Sheet1", MiniExcelLibs.ExcelType.UNKNOWN, Nothing, True)
                MsgBox(itemsResReportFull.报表类型.ToString & ".xlsx 导出到桌面成功")
                FileExtensions.Locatefile(pathFile)
            End If
        Catch ex As Exception
            MsgBox("导出失败," & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Written by loadReportDay and read by ExportReport; it holds only the most recently loaded
    ''' report.
    ''' </summary>
    Private Shared itemsResReportFull As ResReportFull
    ''' <summary>
    ''' Loads the report for the given status and dates together with the report-mode fields read
    ''' from G, rebuilds the panel with at most 500 rows, then updates the VAT label, the separate
    ''' scrollbar and the totals grid on FormRes.
    ''' </summary>
    Public Shared Sub loadReportDay(flpApp As FlowLayoutPanel, Optional status As String = "已结账", Optional ByVal orderDate1 As Date? = Nothing, Optional orderDate2 As String = "")
        G.isReportBusy = True
        ' Layout stays suspended while old rows are cleared and new ones added, so the panel lays
        ' out once when it resumes.
        flpApp.SuspendLayout()
        flpApp.Controls.Clear()

        Dim i As Integer = 0
        Dim rs As New Rservice
        ' A status stored by name (已结账, 服务中) is taken as it is; the other labels (全部, es/en) go through TransStatus.
        ' The open-orders list asks for "服务中' or [Status]=N'结账中" (text of an SQL filter); OrderStatus holds
        ' no 结账中, so its first state is taken.
        status = status.Split({"' or [Status]=N'"}, StringSplitOptions.None)(0)
        ' IsDefined matches enum names case-sensitively; a name such as 已结账 is parsed directly,
        ' and any other label goes through TransStatus.
        Dim options As New Rservice.ReportOptions With {
            .Status = If([Enum].IsDefined(GetType(DORVOLIO.Models.Restaurant.OrderStatus), status), [Enum].Parse(GetType(DORVOLIO.Models.Restaurant.OrderStatus), status), Rservice.TransStatus(status)),
            .OrderDateStart = orderDate1,
            .OrderDate2 = orderDate2,
            .IsOrderListOnlyApp = G.isOrderListOnlyApp,
            .IsReportMounth = G.isReportMounth,
            .IsReportHistory = G.isReportHistory,
            .IsReportHistoryByDay = G.isReportHistoryByDay
        }
        Dim itemsMaster = rs.LoadReport(options)
        ' Stored before any control is built, so a later export still sees this report even if
        ' building the rows fails.
        itemsResReportFull = itemsMaster

        Dim ctlListall As New List(Of Control)
        ' Above 500 rows the user is warned and only the first 500 are shown, but the export still
        ' gets every row because the full result is kept.
        If itemsMaster.ResReport.Count > 500 Then MsgBox("报表数据过多，只显示前500条. 可以按导出分析数据.")
        Try
            For Each item As ResReport In itemsMaster.ResReport.Take(500)
                Dim ucReportDay = New UcReportDay
                ' The width leaves 30 pixels scaled by dpirate; e.g. an 800-wide panel at dpirate
                ' 1.5 gives 800 - 45 = 755.
                ucReportDay.Width = ToInt(flpApp.Width - 30 * G.dpirate)
                ' Each control receives its zero-based index, the whole report and its own row.
                ucReportDay.InitReport(i, itemsMaster, item)
                ctlListall.Add(ucReportDay)
                i += 1
            Next

            If ctlListall.Count > 0 Then
                ' All rows are added in one AddRange call rather than one Add per row.
                flpApp.Controls.AddRange(ctlListall.ToArray)
            End If
        Catch ex As Exception
            MsgBox("加载报表失败," & ex.Message)
        End Try
        FormRes.LabelIvaDetalis.Text = itemsMaster.IvaDetalles
        flpApp.ResumeLayout()
        ' The range is read after ResumeLayout, when the panel's own scroll range includes the new
        ' rows; steps are a fifth and a tenth of it, e.g. Maximum 1000 gives 200 and 100.
        FormRes.VScroll_flpReportDay.Maximum = FormRes.flpReportDay.VerticalScroll.Maximum
        FormRes.VScroll_flpReportDay.LargeChange = ToInt(FormRes.VScroll_flpReportDay.Maximum / 5)
        FormRes.VScroll_flpReportDay.SmallChange = ToInt(FormRes.VScroll_flpReportDay.Maximum / 10)
        ' The separate scrollbar is shown only when FormRes.flpReportDay would show its own
        ' vertical scrollbar.
        FormRes.VScroll_flpReportDay.Visible = FormRes.flpReportDay.VerticalScroll.Visible


        FormRes.DataGridViewSum.DataSource = GetData(Of List(Of ResReportTotal))(itemsMaster.ResReportTotal)
        G.isReportBusy = False
    End Sub

    ''' <summary>
    ''' Converts SQL_OrderID with ToInt and passes it with the history flag to ReportDayDetalis,
    ''' then adds one control per detail line with no row cap; nothing is stored, so ExportReport
    ''' keeps exporting the last day report.
    ''' </summary>
    Public Shared Sub loadReportDayDetalis(flpApp As FlowLayoutPanel, SQL_OrderID As String)
        G.isReportBusy = True
        flpApp.SuspendLayout()
        flpApp.Controls.Clear()

        Dim i As Integer = 0
        Dim rs As New Rservice
        Dim itemsMaster = rs.ReportDayDetalis(ToInt(SQL_OrderID), G.isReportHistory)

        Dim ctlListall As New List(Of Control)
        Try
            For Each item As DORVOLIO.Models.Restaurant.Orders_hitory_Details In itemsMaster.Details
                Dim ucReportDay = New UcReportDay
                ucReportDay.Width = ToInt(flpApp.Width - 30 * G.dpirate)
                ucReportDay.InitDayDetalis(i, item)
                ctlListall.Add(ucReportDay)
                i += 1
            Next

            If ctlListall.Count > 0 Then
                flpApp.Controls.AddRange(ctlListall.ToArray)
            End If
        Catch ex As Exception
            MsgBox("加载报表失败," & ex.Message)
        End Try
        flpApp.ResumeLayout()

        G.isReportBusy = False
    End Sub

    ''' <summary>
    ''' Rows projected by the last loadReportDIY call as boxed anonymous objects; typed Object so
    ''' any of the three row shapes fits.
    ''' </summary>
    Private Shared lastItems As Object
    ''' <summary>
    ''' Gives the DIY export its file name; it starts as the default report type.
    ''' </summary>
    Private Shared lastReportType As ReportType = ReportType.销售排行榜
    ''' <summary>
    ''' Follows the ExportReport flow but writes lastItems as they are, with no total row, to a file
    ''' named after lastReportType.
    ''' </summary>
    Public Shared Sub ExportReportDIY()
        Try

            If lastItems IsNot Nothing Then
                Dim pathFile = Path.Combine(My.Computer.FileSystem.SpecialDirectories.Desktop, lastReportType.ToString & ".xlsx")
                MiniExcelLibs.MiniExcel.SaveAs(pathFile, lastItems, True, "Sheet1", MiniExcelLibs.ExcelType.UNKNOWN, Nothing, True)
                MsgBox(lastReportType.ToString & ".xlsx 导出到桌面成功")
                FileExtensions.Locatefile(pathFile)
            End If
        Catch ex As Exception
            MsgBox("导出失败," & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Each case fetches ResProducts, projects them into lastItems for export and builds one
    ''' control per item; any other ReportType leaves the panel empty and lastItems unchanged.
    ''' </summary>
    Public Shared Sub loadReportDIY(flpApp As FlowLayoutPanel, Optional reporttype As ReportType = ReportType.销售排行榜)
        flpApp.SuspendLayout()
        flpApp.Controls.Clear()

        Dim i As Integer = 0
        Dim rs As New Rservice
        Dim ctlListall As New List(Of Control)
        lastReportType = reporttype
        Select Case reporttype
            Case ReportType.销售排行榜
                Dim itemsMaster = rs.ProductUnitsOnOrder()
                ' CObj boxes each anonymous row so the list is a list of Object; a missing
                ' UnitsOnOrder counts as 0, so Total is 0, and e.g. UnitPrice 2.5 with 4 units
                ' gives Total 10.
                lastItems = itemsMaster.Select(Function(x) CObj(New With {x.CategoryName, x.ProductName, .UnitsOnOrder = CInt(x.UnitsOnOrder.GetValueOrDefault), .Total = x.UnitPrice * x.UnitsOnOrder.GetValueOrDefault})).ToList()

                Try
                    For Each item As DORVOLIO.Models.Restaurant.ResProducts In itemsMaster
                        Dim ucReportDay = New UcReportDay
                        ucReportDay.Width = ToInt(flpApp.Width - 30 * G.dpirate)
                        ucReportDay.InitProductUnitsOnOrder(i, item)
                        ctlListall.Add(ucReportDay)
                        i += 1
                    Next

                    If ctlListall.Count > 0 Then
                        flpApp.Controls.AddRange(ctlListall.ToArray)
                    End If
                Catch ex As Exception
                    MsgBox("加载报表失败," & ex.Message)
                End Try
            Case ReportType.销售排行按类别
                ' Same projection and controls as the previous case, but the products come from
                ' ProductUnitsOnOrderByCategory.
                Dim itemsMaster = rs.ProductUnitsOnOrderByCategory()
                lastItems = itemsMaster.Select(Function(x) CObj(New With {x.CategoryName, x.ProductName, .UnitsOnOrder = CInt(x.UnitsOnOrder.GetValueOrDefault), .Total = x.UnitPrice * x.UnitsOnOrder.GetValueOrDefault})).ToList()
                Try
                    For Each item As DORVOLIO.Models.Restaurant.ResProducts In itemsMaster
                        Dim ucReportDay = New UcReportDay
                        ucReportDay.Width = ToInt(flpApp.Width - 30 * G.dpirate)
                        ucReportDay.InitProductUnitsOnOrder(i, item)
                        ctlListall.Add(ucReportDay)
                        i += 1
                    Next

                    If ctlListall.Count > 0 Then
                        flpApp.Controls.AddRange(ctlListall.ToArray)
                    End If
                Catch ex As Exception
                    MsgBox("加载报表失败," & ex.Message)
                End Try
            Case ReportType.类别销售排行
                Dim itemsMaster = rs.ProductCategoryUnitsOnOrder()
                ' Category rows carry no ProductName, and Total takes UnitPrice as returned
                ' instead of multiplying it by the units.
                lastItems = itemsMaster.Select(Function(x) CObj(New With {x.CategoryName, .UnitsOnOrder = CInt(x.UnitsOnOrder), .Total = x.UnitPrice})).ToList
                Try
                    For Each item As DORVOLIO.Models.Restaurant.ResProducts In itemsMaster
                        Dim ucReportDay = New UcReportDay
                        ucReportDay.Width = ToInt(flpApp.Width - 30 * G.dpirate)
                        ' Category rows use InitCategoryUnitsOnOrder instead of the product
                        ' layout.
                        ucReportDay.InitCategoryUnitsOnOrder(i, item)
                        ctlListall.Add(ucReportDay)
                        i += 1
                    Next

                    If ctlListall.Count > 0 Then
                        flpApp.Controls.AddRange(ctlListall.ToArray)
                    End If
                Catch ex As Exception
                    MsgBox("加载报表失败," & ex.Message)
                End Try
        End Select

        ' Layout resumes once after whichever case ran.
        flpApp.ResumeLayout()

    End Sub
End Class
