' Re-translates an open window at run time by switching the thread's UI culture, loading that
' window's designer resources, and walking its control tree. ChangeLanguage is the entry point: it
' builds the resource manager and hands off to ForeachPanelControls. ForeachPanelControls
' dispatches on control type, sending nested drop-down items to GetItemText and single controls,
' items and columns to HiDpiSize. HiDpiSize restores Button and Label sizes when G.dpirate is not
' 1. HiDpiForeachPanelControls is a separate pass that multiplies DataGridView header and row
' dimensions by G.dpirate.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Threading
Imports System.Windows.Forms

Public Class ClassLanguageHelper
    ''' <summary>
    ''' Overwritten by every ChangeLanguage call; the walk itself uses the manager passed as a
    ''' parameter, which can differ inside user controls.
    ''' </summary>
    Public Shared resources As ComponentResourceManager

    ''' <summary>
    '''     Changes the language of the window and all its controls
    ''' </summary>
    ''' <param name="parent">The window</param>
    ''' <param name="gstrAppCulture">The language the window should be</param>
    Public Shared Sub ChangeLanguage(parent As Control, gstrAppCulture As String)
        ' The culture must be set before any lookup so that GetString below reads the new
        ' language; an unknown culture name makes the CultureInfo constructor throw.
        Thread.CurrentThread.CurrentUICulture = New Globalization.CultureInfo(gstrAppCulture)
        ' Keyed by the runtime type of the window, so lookups use the resources of that concrete
        ' form or control class.
        resources = New ComponentResourceManager(parent.[GetType]())

        If TypeOf parent Is Form Then
            ' "$this.Text" is the designer key for the window's own caption, so only a Form gets
            ' its title replaced.
            parent.Text = resources.GetString("$this.Text")
        End If

        ForeachPanelControls(parent, gstrAppCulture, resources)
    End Sub

    ''' <summary>
    ''' Applies resources to every item by its Name with an explicit culture, ignoring failures. The
    ''' Finally still descends into sub-menus, so one missing entry does not stop deeper items.
    ''' </summary>
    Public Shared Sub GetItemText(menuItem As ToolStripDropDownItem, gstrAppCulture As String, resources As ComponentResourceManager)

        For Each menuItemZ As ToolStripItem In menuItem.DropDownItems
            Try
                resources.ApplyResources(menuItemZ, menuItemZ.Name, New Globalization.CultureInfo(gstrAppCulture))
            Catch ex As Exception

            Finally
                If TypeOf menuItemZ Is ToolStripDropDownItem Then
                    Dim menuItemTop As ToolStripDropDownItem = CType(menuItemZ, ToolStripDropDownItem)
                    If menuItemTop.DropDownItems.Count > 0 Then
                        GetItemText(menuItemTop, gstrAppCulture, resources)
                    End If
                End If
            End Try
        Next

    End Sub

    Public Shared Sub ForeachPanelControls(Controls1 As Control, gstrAppCulture As String, resources As ComponentResourceManager)
        ' An empty or missing culture falls back to the current UI culture, which ChangeLanguage
        ' has just set.
        If gstrAppCulture Is Nothing OrElse gstrAppCulture = "" Then gstrAppCulture = Threading.Thread.CurrentThread.CurrentUICulture.Name
        For Each Control2 As Control In Controls1.Controls


            ' MenuStrip and StatusStrip derive from ToolStrip, so they must be tested before the
            ' ToolStrip branch or that branch would take them.
            If TypeOf Control2 Is MenuStrip Then

                For Each Item As Object In CType(Control2, MenuStrip).Items
                    Try
                        HiDpiSize(Item, gstrAppCulture, resources)

                    Catch ex As Exception

                    Finally
                        If TypeOf Item Is ToolStripDropDownItem Then
                            ' Item is typed Object, so DropDownItems is resolved by late binding
                            ' at run time.
                            If Item.DropDownItems.Count > 0 Then
                                GetItemText(DirectCast(Item, ToolStripDropDownItem), gstrAppCulture, resources)
                            End If
                        End If
                    End Try


                Next

            ElseIf TypeOf Control2 Is TreeView Then
                For Each node As TreeNode In CType(Control2, TreeView).Nodes
                    Try


                        ' Resources are looked up by node Name; a node whose lookup fails is left
                        ' unchanged.
                        resources.ApplyResources(node, node.Name, New Globalization.CultureInfo(gstrAppCulture))


                    Catch ex As Exception

                    Finally
                        If TypeOf node Is TreeNode Then
                            If node.Nodes.Count > 0 Then

                                Debug.Print("")


                            End If
                        End If
                    End Try


                Next

            ElseIf TypeOf Control2 Is TabControl Then

                For Each tab As TabPage In CType(Control2, TabControl).TabPages

                    ' Each tab page gets its own text first, then its children are walked with the
                    ' same resource manager.
                    HiDpiSize(tab, gstrAppCulture, resources)

                    If tab.HasChildren OrElse tab.Controls.Count > 0 Then
                        ForeachPanelControls(tab, gstrAppCulture, resources)

                    End If
                Next

            ElseIf TypeOf Control2 Is StatusStrip Then
                For Each Item As Object In CType(Control2, StatusStrip).Items

                    HiDpiSize(Item, gstrAppCulture, resources)

                    If TypeOf Item Is ToolStripDropDownItem Then
                        If Item.DropDownItems.Count > 0 Then
                            GetItemText(DirectCast(Item, ToolStripDropDownItem), gstrAppCulture, resources)
                        End If
                    End If
                Next

            ElseIf TypeOf Control2 Is ToolStrip Then
                For Each Item As Object In CType(Control2, ToolStrip).Items
                    HiDpiSize(Item, gstrAppCulture, resources)
                    If TypeOf Item Is ToolStripDropDownItem Then
                        If Item.DropDownItems.Count > 0 Then
                            GetItemText(DirectCast(Item, ToolStripDropDownItem), gstrAppCulture, resources)
                        End If
                    End If
                Next

            ElseIf TypeOf Control2 Is CheckedListBox Then
                For Each Item As Object In CType(Control2, CheckedListBox).Items
                    Try
                        HiDpiSize(Item, gstrAppCulture, resources)
                    Catch ex As Exception

                    End Try

                Next
            ElseIf TypeOf Control2 Is DataGridView Then
                For Each col As Object In CType(Control2, DataGridView).Columns
                    HiDpiSize(col, gstrAppCulture, resources)

                Next

            ElseIf Object.Equals(Control2.Tag, "uc") Then
                ' A Tag of "uc" marks a control whose children read from its own class resources
                ' instead of the window's. Object.Equals also copes with a Tag of Nothing.
                Dim resourcesz As New ComponentResourceManager(Control2.[GetType]())
                ForeachPanelControls(Control2, gstrAppCulture, resourcesz)

            Else

                If Control2.HasChildren OrElse Control2.Controls.Count > 0 Then
                    Try
                        HiDpiSize(Control2, gstrAppCulture, resources)

                    Catch ex As Exception

                    Finally
                        ' In the Finally, so the container's children are still walked even if its
                        ' own text could not be set.
                        ForeachPanelControls(Control2, gstrAppCulture, resources)
                    End Try

                Else


                    HiDpiSize(Control2, gstrAppCulture, resources)

                End If
            End If
        Next

    End Sub
    Public Shared Sub HiDpiSize(ctrl As Object, gstrAppCulture As String, resources As ComponentResourceManager)
        If gstrAppCulture Is Nothing OrElse gstrAppCulture = "" Then gstrAppCulture = Threading.Thread.CurrentThread.CurrentUICulture.Name

        Dim savedSize As Size?
        savedSize = Nothing

        If TypeOf ctrl Is Button OrElse TypeOf ctrl Is Label Then

            ' Applying resources can reset the stored size, so the current size is kept and put
            ' back at the end.
            If G.dpirate <> 1 Then
                savedSize = ctrl.Size
            End If
        End If


        Try
            ' Reflection on the runtime type. Objects with a Text property get only their text
            ' replaced; any other object gets every resource for its name.
            If ctrl.GetType().GetProperty("Text") IsNot Nothing Then
                Dim translatedText As String = resources.GetString(ctrl.Name.ToString & ".Text")


                ' A missing key returns Nothing, which VB treats as equal to "", so existing text
                ' is kept rather than blanked.
                If translatedText <> "" Then
                    ' Either tag value keeps the control's current text untranslated.
                    If ctrl.Tag <> "noTrans" AndAlso ctrl.Tag <> "不翻译" Then
                        ctrl.Text = resources.GetString(ctrl.Name.ToString & ".Text")
                    End If
                End If
            Else


                resources.ApplyResources(ctrl, ctrl.Name.ToString, New Globalization.CultureInfo(gstrAppCulture))


            End If

        Catch ex As Exception
            ' This fallback is not guarded, so its exception reaches the caller; several callers
            ' wrap HiDpiSize in Try for that reason.
            resources.ApplyResources(ctrl, ctrl.Name.ToString, New Globalization.CultureInfo(gstrAppCulture))

        End Try


        If savedSize.HasValue Then ctrl.Size = savedSize

    End Sub

    Public Shared Sub HiDpiForeachPanelControls(Controls1 As Control)

        ' Nothing to scale at a rate of 1. Every other call multiplies again, so running this
        ' twice on one window scales twice.
        If G.dpirate = 1 Then Exit Sub

        For Each Control2 As Control In Controls1.Controls


            If TypeOf Control2 Is DataGridView Then
                Dim dataGridView1 As DataGridView = Control2
                ' The product is converted back to Integer with banker's rounding: 23 * 1.5 = 34.5
                ' becomes 34.
                dataGridView1.ColumnHeadersHeight *= G.dpirate
                dataGridView1.RowHeadersWidth *= G.dpirate
                dataGridView1.RowTemplate.Height *= G.dpirate

            Else
                ' Grids are not searched for children, but every other control with children is
                ' walked recursively.
                If Control2.Controls.Count > 0 Then
                    HiDpiForeachPanelControls(Control2)
                End If
            End If
        Next
    End Sub

End Class
