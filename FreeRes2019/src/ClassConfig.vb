' Fills WinForms FlowLayoutPanels with user controls for customer groups and configuration
' entries, with the data fetched through Rservice. The init methods fill a panel once: they build
' the controls inside Task.Run and add them with a single AddRange. The refresh methods reuse the
' controls already in the panel by position, rebind them with SetItem, create only the missing
' ones and hide any surplus, so repeated refreshes don't rebuild the panel. Every method wraps its
' work in SuspendLayout and ResumeLayout. The customer group refresh expects CustomerGroup_init to
' have run first, because slot 0 holds the button set up with ItemAll and group data starts at
' index 1.
Imports DORVOLIO.Models
Imports DORVOLIO.Models.Entity
Imports DORVOLIO.Models.Enums
Imports DORVOLIO.Models.Restaurant
Imports DORVOLIO.Restaurant
Imports FreeRes2019.Lang

Public Class ClassCustomerGroup

    ''' <summary>
    ''' Holds the last non-empty result of CustomerGroupRefresh; an empty result leaves the previous
    ''' list in place.
    ''' </summary>
    Public Shared CustomerGroups As List(Of CustomerGroupDto)
    ''' <summary>
    ''' Horizontal space taken off the panel width when sizing rows, scaled by G.dpirate like the
    ''' button size in InitUc.
    ''' </summary>
    Private Shared widthMargin As Integer = DORVOLIO.ObjectExtensions.ToInt(20 * G.dpirate)
    ''' <summary>
    ''' Builds a button of 65 by 25 multiplied by G.dpirate, with each size rounded to an integer by
    ''' ToInt.
    ''' </summary>
    Private Shared Function InitUc() As UcCusGroup
        Return New UcCusGroup() With {
            .Width = DORVOLIO.ObjectExtensions.ToInt(65 * G.dpirate),
            .Height = DORVOLIO.ObjectExtensions.ToInt(25 * G.dpirate)
        }
    End Function
    ''' <summary>
    ''' Rebinds the panel built by CustomerGroup_init without recreating its controls, leaving slot
    ''' 0 untouched so that group i lands in slot i. Example: with the "all" button plus 3 group
    ''' buttons and 5 groups returned, slots 1 to 3 are reused, 2 new buttons are appended and the
    ''' hide loop starts at 6, so it does nothing. With 2 groups, slots 1 and 2 are reused and slot
    ''' 3 is hidden.
    ''' </summary>
    Public Shared Sub CustomerGroup_refresh(flpApp As FlowLayoutPanel)
        flpApp.SuspendLayout()
        Dim currIndex As Integer = 1
        Dim newUc As New List(Of Control)
        Dim service = New Rservice()
        Try
            Dim items = service.CustomerGroupRefresh(Nothing)
            If (items IsNot Nothing AndAlso items.Any()) Then
                CustomerGroups = items
            End If
            ' If items is Nothing this throws, the outer Catch shows it, and every slot from
            ' index 1 is then hidden below.
            For Each item In items
                Dim isNew As Boolean = False
                Dim groupButton As UcCusGroup = Nothing
                Try
                    ' Item throws when currIndex is past the last control, which leaves groupButton
                    ' as Nothing so a new button is built below.
                    groupButton = CType(flpApp.Controls.Item(index:=currIndex), UcCusGroup)
                    groupButton.Visible = True
                Catch ex As Exception
                End Try
                If (groupButton Is Nothing) Then
                    groupButton = InitUc()
                    isNew = True
                    groupButton.Name = "UcCusGroup" & currIndex
                End If
                groupButton.SetItem(item)
                If (isNew) Then
                    ' The panel's count doesn't change during the loop, so once currIndex passes
                    ' it every later item is new, and appending the batch after the loop keeps the
                    ' buttons in item order.
                    newUc.Add(groupButton)
                End If
                currIndex += 1
            Next
            If (newUc.Count > 0) Then
                flpApp.Controls.AddRange(newUc.ToArray)
            End If

        Catch ex1 As Exception
            MsgBox(ex1.Message)
        End Try
        Try
            ' Slots past the last bound item are hidden rather than removed, so a later refresh
            ' with more groups can reuse them. Their width is reset to the panel width minus
            ' widthMargin and both Tag values are cleared. Each failure is swallowed per slot, so
            ' one bad slot doesn't stop the rest.
            For i = currIndex To flpApp.Controls.Count - 1
                Try
                    Dim groupButton = CType(flpApp.Controls.Item(i), UcCusGroup)
                    groupButton.Width = flpApp.Width - widthMargin
                    groupButton.btnCusGroup.Tag = Nothing
                    groupButton.Tag = Nothing
                    If (groupButton IsNot Nothing) Then
                        groupButton.HideItem(i)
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
    ''' Replaces the panel's contents with one name editor per group from GetCusGroup, each sized to
    ''' the panel width minus widthMargin. Errors while loading are swallowed silently.
    ''' </summary>
    Public Shared Sub CustomerGroupNameEditor_load(flpApp As FlowLayoutPanel)
        flpApp.SuspendLayout()
        flpApp.Controls.Clear()
        Try
            Dim rService = New Rservice()
            Dim zones = rService.GetCusGroup()
            For Each zone In zones
                Dim groupNameEditor As New UcCusGroupName()
                groupNameEditor.SetItem(zone)
                groupNameEditor.Width = flpApp.Width - widthMargin
                flpApp.Controls.Add(groupNameEditor)
            Next
        Catch ex As Exception

        End Try
        ' This editor is set up with InitItem instead of a group and is added even when loading
        ' fails, so the panel always ends with it.
        Dim blankEditor As New UcCusGroupName()
        blankEditor.InitItem()
        blankEditor.Width = flpApp.Width - widthMargin
        flpApp.Controls.Add(blankEditor)
        flpApp.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Rebuilds the panel from scratch. Slot 0 gets a button set up with ItemAll, followed by
    ''' buttons for GetCusGroupInit's count plus one, each given InitItem(i) with i counting from 1.
    ''' Example: 3 groups give 1 + 4 = 5 buttons. The function returns True whether or not an error
    ''' was shown.
    ''' </summary>
    Async Shared Function CustomerGroup_init(flpApp As FlowLayoutPanel) As Task(Of Boolean)
        flpApp.SuspendLayout()
        flpApp.Controls.Clear()
        Try
            Dim ucCustomerGroupControls As List(Of Control) = Await Task.Run(Function()
                                                                                 Dim newUc As New List(Of Control)

                                                                                 Dim groupButton = InitUc()
                                                                                 groupButton.ItemAll()
                                                                                 newUc.Add(groupButton)


                                                                                 Dim svc = New Rservice()
                                                                                 Dim CusGroups = svc.GetCusGroupInit()
                                                                                 For i = 1 To CusGroups.Count + 1
                                                                                     groupButton = InitUc()
                                                                                     groupButton.InitItem(i)
                                                                                     newUc.Add(groupButton)
                                                                                 Next
                                                                                 Return newUc
                                                                             End Function)
            ' The controls are built inside Task.Run and added here after the Await, in one
            ' AddRange, so layout runs once at ResumeLayout.
            If ucCustomerGroupControls.Count > 0 Then
                flpApp.Controls.AddRange(ucCustomerGroupControls.ToArray)
            End If
        Catch ex As Exception
            MsgBox(ex.Message())
        End Try
        flpApp.ResumeLayout()
        Return True
    End Function
End Class
Public Class ClassConfig
    ''' <summary>
    ''' Binds the LoadConfigs(serch) results to the panel by position, starting at 0, reusing
    ''' existing UcConfig controls and creating missing ones. Each new control is added at once
    ''' rather than batched; the panel count then only grows past currIndex, so the order still
    ''' follows the configs.
    ''' </summary>
    Public Shared Sub refreshConfig(flpApp As FlowLayoutPanel, Optional serch As String = "", Optional cfgTableName As String = "configWeb")

        flpApp.SuspendLayout()
        Dim currIndex As Integer = 0
        Dim ServiceFrom = New Rservice()
        Dim configs = ServiceFrom.LoadConfigs(serch)
        For Each config In configs
            Dim ucConfig As UcConfig = Nothing
            Dim isNew As Boolean = False
            Try
                ' Throws past the last control or on a control that isn't a UcConfig. In either
                ' case ucConfig stays Nothing and a new control is created.
                ucConfig = CType(flpApp.Controls.Item(index:=currIndex), UcConfig)
            Catch ex As Exception
            End Try
            If (ucConfig Is Nothing) Then
                ucConfig = New UcConfig()
                isNew = True
                ucConfig.Name = "UcCtrl" & currIndex
            End If
            ucConfig.SetItem(config)
            If (isNew) Then
                flpApp.Controls.Add(ucConfig)
            End If
            ' loading is cleared only after SetItem has bound the config.
            ucConfig.loading = False
            currIndex += 1
        Next
        Try
            ' Controls left over from an earlier, longer result are hidden with HideItem instead
            ' of removed, so later refreshes can reuse them.
            For i = currIndex To flpApp.Controls.Count - 1
                Try
                    Dim ucConfig = CType(flpApp.Controls.Item(index:=i), UcConfig)
                    If (ucConfig IsNot Nothing) Then
                        ucConfig.HideItem()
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
    ''' Appends one UcConfig per config from LoadConfigs(Nothing) without clearing the panel first.
    ''' Each control is set up with InitItem and sized to the panel width minus 30 times G.dpirate.
    ''' Any exception is swallowed and leaves the panel unchanged.
    ''' </summary>
    Async Public Shared Function initConfig(flpApp As FlowLayoutPanel, Optional cfgTableName As String = "configWeb") As Task
        flpApp.SuspendLayout()
        Try
            Dim ucCfgs As List(Of Control) = Await Task.Run(Function()
                                                                Dim currIndex As Integer = 0
                                                                Dim ServiceFrom = New Rservice()
                                                                Dim configs = ServiceFrom.LoadConfigs(Nothing)
                                                                Dim newUc As New List(Of Control)
                                                                For Each config In configs
                                                                    Dim ucConfig = New UcConfig()
                                                                    ucConfig.Width = DORVOLIO.ObjectExtensions.ToInt(flpApp.Width - 30 * G.dpirate)
                                                                    ucConfig.Name = "flpConfig" & currIndex
                                                                    With ucConfig
                                                                        .InitItem(config)
                                                                        newUc.Add(ucConfig)
                                                                    End With
                                                                Next
                                                                Return newUc
                                                            End Function)
            If (ucCfgs.Count > 0) Then
                flpApp.Controls.AddRange(ucCfgs.ToArray)
            End If

        Catch ex As Exception

        End Try
        flpApp.ResumeLayout()

    End Function
End Class
