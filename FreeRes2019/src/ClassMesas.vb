' Fills a FlowLayoutPanel either with UcDesk tiles or with UcCustomerEdit editors built from
' Rservice data, capped at 客户数据分页数 records. The init methods build the controls on a background
' task and add them once the task is done. The refresh methods reuse existing controls by
' position, append new ones, and hide the extra ones instead of removing them. Desk_init decides
' through DeskSearch_Init whether index 0 holds a search control by setting the shared 客户数据分页
' flag, and Desk_refresh relies on that flag. In the customer editor, index 0 is the search box,
' index 1 is the group editor, and records start at index 2.
Imports DORVOLIO.Models.Restaurant
Imports DORVOLIO.Restaurant, DORVOLIO.Extensions, DORVOLIO.EnumsRes


Public Class ClassMesas
    ''' <summary>
    ''' Only DeskSearch_Init sets this to True, and nothing in this class sets it back, so once the
    ''' search bar appears, later desk refreshes keep treating control 0 as a UcSearch.
    ''' </summary>
    Public Shared 客户数据分页 As Boolean '=false 非分页功能
    Public Shared 客户数据分页数 As Integer = 150

    Private Shared Function DeskSearch_Init(ByVal flpApp As FlowLayoutPanel) As UcSearch
        Dim rs = New Rservice()
        '检查餐台数是否大于分页数,启用搜索功能
        Dim deskCount = rs.GetCustomersCount()

        ' The search bar appears when the configuration asks for it or when the count is numeric
        ' and above the page limit. For example, 200 desks with a limit of 150 gives a bar whose
        ' remark says 150 of 200 are listed.
        If rs.GetConfigBool(ConfigKey.ShowSearchBar) OrElse (Rservice.IsNumeric(deskCount) AndAlso deskCount > 客户数据分页数) Then
            客户数据分页 = True

            Dim ucsear = New UcSearch With {
                .type = BtnFunction.DeskSerch,
                .Name = "UcSerchDeskSerch",
                .Width = DORVOLIO.ObjectExtensions.ToInt(flpApp.Width - 30 * G.dpirate),
                .Height = DORVOLIO.ObjectExtensions.ToInt(43 * G.dpirate),
                .remark = $"请使用搜索功能,输入后按回车查找. {Environment.NewLine}(只列出前{客户数据分页数}餐台或客户资料,共{deskCount}.)"
            }
            Return ucsear
        End If
        Return Nothing

    End Function
    ''' <summary>
    ''' 刷新桌面数
    ''' </summary>
    ''' <param name="flpApp"></param>
    ''' <param name="wheresql"></param>
    ''' <param name="IsSelectCusGroup2"></param>
    ''' <param name="search"></param>
    Public Shared Sub Desk_refresh(ByVal flpApp As FlowLayoutPanel, Optional ByVal wheresql As String = "", Optional ByVal IsSelectCusGroup2 As Boolean = False, Optional ByVal search As String = Nothing)
        flpApp.SuspendLayout()
        ' Desk tiles start after the search control when one occupies index 0.
        Dim controlnumber = If(客户数据分页, 1, 0)
        Dim newControls As New List(Of Control)
        Try
            Dim rs = New Rservice()
            Dim options = New Rservice.MesasOptions With {
                .WhereSQL = wheresql.Replace("where", ""),
                .OrderbyBusyDesk = My.Settings.OrderbyBusyDesk,
                .IsSelectCusGroup2 = IsSelectCusGroup2,
                .PageLimit = 客户数据分页数,
                .Search = search
            }

            Dim result = rs.DeskInit(options)
            If 客户数据分页 Then
                Try
                    ' If control 0 is not a UcSearch, the cast fails and the remark update is
                    ' silently skipped.
                    Dim ucsear = CType(flpApp.Controls(0), UcSearch)
                    ucsear.LabelRemark.Text = If(result.DeskConut > 客户数据分页数, $"请使用搜索功能,输入后按回车查找. {Environment.NewLine}(只列出前{客户数据分页数}餐台或客户资料,共{result.DeskConut}.)", $"请使用搜索功能,输入后按回车查找. {Environment.NewLine}(共{result.DeskConut}餐台或客户资料.)")
                Catch ex As Exception
                End Try
            End If

            For Each item In result.DeskList
                Dim ucdeskItem As UcDesk = Nothing
                Dim isNew = False
                Try
                    ' The tile already at this position is reused and made visible again. A failed
                    ' cast leaves ucdeskItem as Nothing, so a new tile is created instead.
                    If flpApp.Controls.Count > controlnumber Then
                        ucdeskItem = CType(flpApp.Controls(controlnumber), UcDesk)
                        ucdeskItem.Visible = True
                    End If
                Catch ex As Exception

                End Try
                If ucdeskItem Is Nothing Then
                    isNew = True
                    ucdeskItem = New UcDesk With {
                        .Name = "flpDesk" & controlnumber  '控件命名
                    }
                End If

                ucdeskItem.SetItem(item)
                If isNew Then
                    newControls.Add(ucdeskItem)
                End If
                controlnumber = controlnumber + 1

            Next
            ' New tiles are added in one batch after the reused ones, so each tile's position
            ' matches the order of DeskList.
            If newControls.Count > 0 Then
                flpApp.Controls.AddRange(newControls.ToArray())
            End If

        Catch ex As Exception
            ' A failure here is shown to the user, and the hiding loop below still runs from the
            ' index reached so far.
            MsgBox(ex.Message)
        End Try

        Try
            ' Tiles past the last filled one are hidden rather than removed, so a later refresh
            ' with more results can reuse them. HideItem receives the tile's index.
            For i As Integer = controlnumber To flpApp.Controls.Count - 1
                Try
                    Dim ucdeskItem = CType(flpApp.Controls(i), UcDesk)
                    If ucdeskItem IsNot Nothing Then
                        ucdeskItem.HideItem(i)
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
    ''' 搜索框
    ''' </summary>
    ''' <param name="flpApp"></param>
    Private Shared Sub CustomerEditorSearch_Init(ByVal flpApp As FlowLayoutPanel)
        Dim ucsear = New UcSearch With {
            .type = BtnFunction.CustomerSerch,
            .Name = "UcSerchCustomerSerch",
            .Width = DORVOLIO.ObjectExtensions.ToInt(flpApp.Width - 30 * G.dpirate),
            .Height = DORVOLIO.ObjectExtensions.ToInt(43 * G.dpirate)
        }
        flpApp.Controls.Add(ucsear)

    End Sub
    ''' <summary>
    ''' 客户编辑器标题
    ''' </summary>
    ''' <param name="flpApp"></param>
    Private Shared Sub CustomerEditorTitle_Init(ByVal flpApp As FlowLayoutPanel)
        Dim lblTitle As New Label With {
            .AutoSize = False,
            .Name = "UcSerchCustomerTitle",
            .Text = $"会员编辑器只列出{客户数据分页数}笔记录,请使用搜索功能查找会员资料",
            .Width = DORVOLIO.ObjectExtensions.ToInt(flpApp.Width - 30 * G.dpirate),
            .Height = DORVOLIO.ObjectExtensions.ToInt(43 * G.dpirate)
        }
        flpApp.Controls.Add(lblTitle)

    End Sub


    Public Shared Sub CustomerEditor_Refresh(ByVal flpApp As FlowLayoutPanel, Optional ByVal search As String = "", Optional ByVal CusGroupID As Integer? = Nothing)
        flpApp.SuspendLayout()
        ' Index 0 is the search box, so the group editor sits at index 1.
        Dim controlnumber = 1
        If flpApp.Controls.Count = 0 Then
            ' With forceCount 1, CustomerEditor_Init returns before its first Await. By the time
            ' the call comes back, the panel already holds the search box and one editor.
            CustomerEditor_Init(flpApp, 1)
        End If
        Dim rs = New Rservice()
        Dim CusGroup = rs.GetCusGroup()
        '客户群资料,只有一笔
        Try
            Dim addEditor As UcCustomerEdit
            If flpApp.Controls.Count > controlnumber Then
                addEditor = CType(flpApp.Controls(controlnumber), UcCustomerEdit)
            Else
                addEditor = New UcCustomerEdit()
            End If
            ' The group data is loaded into the editor at index 1, and record editors then start
            ' at index 2.
            addEditor.AddItem(CusGroup)
            controlnumber = controlnumber + 1
        Catch ex As Exception

        End Try


        Dim newControls = New List(Of Control)
        Try
            Dim options = New Rservice.MesasOptions With {
                .Search = search,
                .PageLimit = 客户数据分页数
            }
            ' A group filter is applied only when an ID is supplied.
            If CusGroupID.HasValue AndAlso Rservice.IsNumeric(CusGroupID) Then
                options.CusGroupID = CusGroupID
            End If

            Dim result = rs.DeskLoad(options)
            For Each item In result
                Dim isNew = False
                Dim editor As UcCustomerEdit = Nothing
                Try
                    If flpApp.Controls.Count > controlnumber Then
                        editor = CType(flpApp.Controls(controlnumber), UcCustomerEdit)
                        editor.Visible = True
                    End If
                Catch ex As Exception

                End Try
                If editor Is Nothing Then
                    editor = New UcCustomerEdit()
                    isNew = True
                    editor.Name = "UcCtrl" & controlnumber
                End If

                editor.SetItem(item)
                If isNew Then
                    newControls.Add(editor)
                End If

                ' The loop stops once the index passes 客户数据分页数 + 1, which is index 152 with the
                ' default limit of 150.
                If controlnumber > (客户数据分页数 + 1) Then
                    Exit For
                End If

                controlnumber = controlnumber + 1
            Next
            If newControls.Count > 0 Then
                flpApp.Controls.AddRange(newControls.ToArray())
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        Try
            For i As Integer = controlnumber To flpApp.Controls.Count - 1
                Try
                    Dim editor = CType(flpApp.Controls(i), UcCustomerEdit)
                    If editor IsNot Nothing Then
                        ' Spare editors are renamed by their current index before being hidden, so
                        ' they can be reused on the next refresh.
                        editor.Name = "UcCustomerEdit" & i
                        editor.HideItem()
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
    ''' As an Async Sub, this returns to the caller at the Await, before any tile exists. Layout
    ''' stays suspended until the tiles have been added back on the UI context.
    ''' </summary>
    Public Shared Async Sub Desk_init(ByVal flpApp As FlowLayoutPanel)
        log("-初始化桌面-")
        flpApp.SuspendLayout()
        Dim newControls As List(Of Control)
        Try
            newControls = Await Task.Run(Function()
                                      Dim result As New List(Of Control)
                                      ' This runs DeskSearch_Init first, which may set 客户数据分页; the
                                      ' search control then lands at index 0, matching the offset
                                      ' that Desk_refresh expects.
                                      Dim ucsear = DeskSearch_Init(flpApp)
                                      If Not ucsear Is Nothing Then
                                          result.Add(ucsear)
                                      End If

                                      ' The counter starts at the Integer default of 0, so tiles
                                      ' are named flpDesk0, flpDesk1 and so on, whether or not a
                                      ' search control precedes them.
                                      Dim controlnumber As Integer
                                      Dim rs = New Rservice()

                                      Dim options = New Rservice.MesasOptions With {
                                                                  .WhereSQL = G.selectCusGroup.Replace("where", ""),
                                                                  .OrderbyBusyDesk = My.Settings.OrderbyBusyDesk,
                                                                  .PageLimit = 客户数据分页数
                                                              }

                                      Dim xresult = rs.DeskInit(options)
                                      For Each item In xresult.DeskList
                                          Dim ucdeskItem = New UcDesk With {
                                                              .Name = "flpDesk" & controlnumber  '控件命名
                                                          }
                                          ucdeskItem.SetItem(item)
                                          result.Add(ucdeskItem)
                                          controlnumber = controlnumber + 1
                                      Next
                                      Return result


                                  End Function)


            If newControls.Count > 0 Then
                flpApp.Controls.AddRange(newControls.ToArray())
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        flpApp.ResumeLayout()
        log("初始化桌面OK")
    End Sub

    ''' <summary>
    ''' 显示菜单项目
    ''' </summary>
    ''' <param name="flpApp">flowlayoutpanel</param>
    ''' <param name="forceCount">强制是否显示搜索框,=1强制显示,0不显示,空=默认设置</param>
    Public Shared Async Sub CustomerEditor_Init(ByVal flpApp As FlowLayoutPanel, Optional ByVal forceCount As Integer? = 0)
        flpApp.SuspendLayout()
        ' The panel is rebuilt from scratch with the search box at index 0.
        flpApp.Controls.Clear()
        CustomerEditorSearch_Init(flpApp)

        Dim newControls As List(Of Control)
        Try
            ' A value of 1 adds a single blank editor and jumps past the background load. Any
            ' other value, including Nothing, falls through to load by count.
            Select Case forceCount
                Case 1
                    Dim editor = New UcCustomerEdit()
                    editor.InitItem(0)
                    flpApp.Controls.Add(editor)
                    GoTo ENDTHIS
                Case Else
            End Select
            newControls = Await Task.Run(Function()

                                      Dim rs = New Rservice()
                                      Dim result As New List(Of Control)

                                      Dim customerCount = rs.GetCustomersCount(forceCount)
                                      ' The range is inclusive, so a count of 3 makes editors 0 to
                                      ' 3. With a count of 200 and a limit of 150, the loop exits
                                      ' after adding i = 151, giving 152 editors.
                                      For i As Integer = 0 To DORVOLIO.ObjectExtensions.ToInt(customerCount)
                                          Dim editor = New UcCustomerEdit()
                                          editor.InitItem(i)
                                          result.Add(editor)
                                          If i > 客户数据分页数 Then Exit For
                                      Next
                                      Return result

                                  End Function)

            ' The editors are added after the Await, behind the search box, in the order they were
            ' created.
            If newControls.Count > 0 Then
                flpApp.Controls.AddRange(newControls.ToArray())
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
ENDTHIS:
        flpApp.ResumeLayout()
    End Sub
End Class
