' Builds and refreshes the category tiles in a FlowLayoutPanel from data returned by Rservice.
' initCategoryEdit makes one blank UcCategoryEdit per category and then one add tile.
' refreshCategoryEdit reuses the existing tiles by position, appends new ones as needed and hides
' the leftovers. It then makes sure the last tile is the add tile. loadcatalogo rebuilds an
' order's category strip between a leading "all" tile and a trailing "this order" tile, then syncs
' FormRes's external scrollbar to the panel.
Imports ControlList = System.Collections.Generic.List(Of System.Windows.Forms.Control)
Imports SYSsql = System.Data.SqlClient
Imports O = System.Object
Imports JNF = Newtonsoft.Json.JsonConvert
Imports DORVOLIO
Imports DORVOLIO.Models
Imports DORVOLIO.Models.Restaurant
Imports DORVOLIO.Restaurant
Public Class ClassCategorie
    ''' <summary>
    ''' Horizontal margin taken off the panel width for every tile, 26 scaled by G.dpirate; every
    ''' method here sizes new tiles with it.
    ''' </summary>
    Shared widthMargin As Integer = (26 * G.dpirate).ToInt

    Public Shared Sub initCategoryEdit(ByVal flpApp As FlowLayoutPanel) 'crea los botones o categorias
        Dim startTime As Date = Now
        ' Layout is suspended so the tiles are laid out once, at ResumeLayout, rather than after
        ' each one is added.
        flpApp.SuspendLayout()
        Try
            Dim svc As New Rservice
            Dim categoryCount = svc.CategorieCount
            Dim myControls As New ControlList
            Dim _UcCategoryEdit As UcCategoryEdit
            ' Only placeholder tiles are made here, with empty names; refreshCategoryEdit fills
            ' them later by position.
            For i = 0 To categoryCount.ToInt - 1 'los botones normales
                _UcCategoryEdit = New UcCategoryEdit()
                _UcCategoryEdit.Width = flpApp.Width - widthMargin
                _UcCategoryEdit.BlankStyle
                _UcCategoryEdit.Name = "UcCategoryEdit" & i
                _UcCategoryEdit.LabelCategoryName.Text = ""

                myControls.Add(_UcCategoryEdit)
            Next
            ' The add tile always goes after the category placeholders, so it ends up last in the
            ' panel.
            _UcCategoryEdit = New UcCategoryEdit()
            _UcCategoryEdit.Width = flpApp.Width - widthMargin
            _UcCategoryEdit.AddStyle
            myControls.Add(_UcCategoryEdit)
            If myControls.Count > 0 Then
                flpApp.Controls.AddRange(myControls.ToArray)
            End If
        Catch ex As Exception
            MsgBox(ex.Message())
        End Try
        flpApp.ResumeLayout()
        log("完成-initCategoryEdit", (Now - startTime).TotalMilliseconds.ToString)
    End Sub

    Public Shared Sub refreshCategoryEdit(ByVal flpApp As FlowLayoutPanel) 'crea los botones o categorias
        Dim startTime As Date = Now
        flpApp.SuspendLayout()
        Dim iMax As Integer = 0
        With flpApp.Controls
            Try
                Dim svc As New Rservice
                Dim lstResCategories = svc.LoadCategories
                For Each iCatEdit As ResCategories In lstResCategories
                    Dim _UcCategoryEdit As UcCategoryEdit = Nothing
                    Dim IsNew = False
                    Try
                        ' Reuses the tile at position iMax. When that index is past the end, the
                        ' exception is swallowed and the variable stays Nothing, so a new tile is
                        ' created below.
                        If .Count >= iMax Then
                            _UcCategoryEdit = .Item(iMax)
                            _UcCategoryEdit.Visible = True
                        End If
                    Catch ex As Exception

                    End Try
                    If _UcCategoryEdit Is Nothing Then
                        _UcCategoryEdit = New UcCategoryEdit()
                        _UcCategoryEdit.Width = flpApp.Width - widthMargin
                        IsNew = True
                    End If
                    _UcCategoryEdit.SetItem(iCatEdit)

                    If IsNew Then
                        .Add(_UcCategoryEdit)
                    End If
                    iMax += 1
                Next
            Catch ex As Exception
                MsgBox(ex.Message())
            End Try

            ' Hides the leftover tiles after the reused ones but keeps the add tile visible.
            ' Example: 3 categories and 5 existing tiles give iMax = 3; tile 3 is hidden and tile
            ' 4, the add tile, stays.
            If (iMax < .Count - 1) Then
                Try
                    For ii = iMax To .Count - 1
                        Try
                            Dim _UcCategoryEdit = CType(.Item(ii), UcCategoryEdit)
                            If _UcCategoryEdit IsNot Nothing AndAlso _UcCategoryEdit.btnAdd.Tag <> "CategoryAdd:Add" Then
                                _UcCategoryEdit.Visible = False
                            End If
                        Catch ex As Exception

                        End Try
                    Next
                Catch ex As Exception
                    MsgBox(ex.Message())
                End Try
            End If

            Dim _UcCategoryEdit_Last As UcCategoryEdit
            Try
                ' Appends a fresh add tile when the last control is not tagged "CategoryAdd:Add",
                ' so the panel keeps one at its end. An empty panel makes Item throw, and that
                ' case is swallowed.
                _UcCategoryEdit_Last = CType(.Item(.Count - 1), UcCategoryEdit)
                If _UcCategoryEdit_Last Is Nothing OrElse _UcCategoryEdit_Last.btnAdd.Tag <> "CategoryAdd:Add" Then
                    _UcCategoryEdit_Last = New UcCategoryEdit
                    _UcCategoryEdit_Last.Width = flpApp.Width - widthMargin
                    _UcCategoryEdit_Last.AddStyle()
                    flpApp.Controls.Add(_UcCategoryEdit_Last)
                End If
            Catch ex As Exception

            End Try
        End With
        flpApp.ResumeLayout()
        log("完成-refreshCategoryEdit", (Now - startTime).TotalMilliseconds.ToString)
    End Sub


    Public Shared Sub loadcatalogo(ByVal SQL_OrderID As String,
                                   ByVal flpApp As FlowLayoutPanel)

        flpApp.SuspendLayout()
        ' Disposes from last to first, so removing each control from the collection does not shift
        ' the indices still to be visited.
        For iOld = flpApp.Controls.Count - 1 To 0 Step -1
            flpApp.Controls(iOld).Dispose()
        Next
        flpApp.Controls.Clear()
        ' The "all" tile is added first, so it leads the strip ahead of the order's categories.
        Dim _UcCategories_All As New UcCategories
        _UcCategories_All.CategoryAll()
        flpApp.Controls.Add(_UcCategories_All)
        Dim myControls As New ControlList
        Dim _UcCategories_Ori As UcCategories

        Try
            Dim svc As New Rservice

            Dim lstResCategoriesOrders = svc.LoadCategoriesOrders(SQL_OrderID.ToInt)
            For Each catOrder In lstResCategoriesOrders
                _UcCategories_Ori = New UcCategories
                _UcCategories_Ori.SetItem(catOrder)
                myControls.Add(_UcCategories_Ori)
            Next
            If myControls.Count > 0 Then
                flpApp.Controls.AddRange(myControls.ToArray)
            End If
        Catch ex As Exception
            MsgBox(ex.Message())
        End Try
        ' The "this order" tile is added after the categories, even when loading them failed.
        Dim _UcCategories_Last As New UcCategories
        _UcCategories_Last.Thisorder
        flpApp.Controls.Add(_UcCategories_Last)

        flpApp.ResumeLayout()
        ' Runs after ResumeLayout so VerticalScroll reflects the new layout. Example: a Maximum of
        ' 600 gives a LargeChange of 300 and a SmallChange of 200.
        FormRes.VScroll_flpCategory.Maximum = flpApp.VerticalScroll.Maximum
        FormRes.VScroll_flpCategory.LargeChange = (flpApp.VerticalScroll.Maximum / 2).ToInt
        FormRes.VScroll_flpCategory.SmallChange = (flpApp.VerticalScroll.Maximum / 3).ToInt
        FormRes.VScroll_flpCategory.Visible = flpApp.VerticalScroll.Visible
    End Sub


End Class
