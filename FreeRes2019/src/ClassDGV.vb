' Helpers for WinForms data grids: one fills a DataTable from a SQL query and a connection string,
' one builds or reconfigures a DataGridView with its geometry scaled by a DPI factor and its
' editing rights tied to a read-only flag, and one turns on double buffering for any control. The
' methods share no state and can be called in any order.
Imports System.Data.SqlClient

Public Class ClassDGV
    Public Shared mycon As SqlConnection
    '********手写添加sql连接数据,查询出Datagridview********
    Public Shared Function 连接数据库(ByVal Sql As String, con As String) As DataTable
        ' The Using block opens and disposes a local connection that hides the shared mycon field;
        ' the adapter below is built from the connection string alone and manages its own
        ' connection during Fill.
        Using mycon As New SqlConnection(con)
            mycon.Open()
        End Using
        '创建一个SqlDataAdapater
        Dim adapter As New SqlDataAdapter(Sql, con)
        Dim myTable As New DataTable
        adapter.Fill(myTable)
        Return myTable

    End Function


    '********手写窗体初始化datagridview********
    Public Shared Function InitGV(ByVal GVName As String, Optional ByVal GVReadOnly As Boolean = True,
                                  Optional ByVal GV起点 As Point = Nothing, Optional GV尺寸 As Size = Nothing,
                                  Optional dpi缩放 As Double = 1,
                                  Optional ByVal GVAnchor As AnchorStyles = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right,
                                  Optional GV选择器宽 As Integer = 41,
                                  Optional GV行高度 As Integer = 23,
                                  Optional GV字号 As Integer = 8,
                                  Optional GV单行选择 As Boolean = True,
                                  Optional ByVal DataGridViewInit1 As Windows.Forms.DataGridView = Nothing) As Windows.Forms.DataGridView

        ' Point and Size are structures, so Nothing equals their empty value, and an explicit
        ' Point(0, 0) or Size(0, 0) is also replaced by these defaults.
        If GV起点 = Nothing Then GV起点 = New Point(16, 30)
        If GV尺寸 = Nothing Then GV尺寸 = New Size(260, 412)
        If GV尺寸 = Nothing Then GV尺寸 = New Size(260, 412)

        ' Only a grid created here gets anchor, location, size, margin and name; a grid passed in
        ' keeps those and gets just the settings below. Each scaled value is multiplied by dpi缩放,
        ' e.g. the default width 260 at 1.5 gives 390 before ToInt.
        If DataGridViewInit1 Is Nothing Then
            DataGridViewInit1 = New DataGridView() With {
                .AllowDrop = True,
                .Anchor = GVAnchor,
                .ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize,
                .Location = New Point(DORVOLIO.ObjectExtensions.ToInt(GV起点.X * dpi缩放), DORVOLIO.ObjectExtensions.ToInt(GV起点.Y * dpi缩放)),
                .Size = New System.Drawing.Size(DORVOLIO.ObjectExtensions.ToInt(GV尺寸.Width * dpi缩放), DORVOLIO.ObjectExtensions.ToInt(GV尺寸.Height * dpi缩放)),
                .Margin = New Padding(DORVOLIO.ObjectExtensions.ToInt(4 * dpi缩放), DORVOLIO.ObjectExtensions.ToInt(3 * dpi缩放), DORVOLIO.ObjectExtensions.ToInt(4 * dpi缩放), DORVOLIO.ObjectExtensions.ToInt(3 * dpi缩放)),
                .Name = GVName
            }
        End If
        ' A selector width of 0 hides the row headers instead of sizing them.
        If GV选择器宽 = 0 Then
            DataGridViewInit1.RowHeadersVisible = False
        Else
            DataGridViewInit1.RowHeadersWidth = DORVOLIO.ObjectExtensions.ToInt(GV选择器宽 * dpi缩放)
        End If
        DataGridViewInit1.RowTemplate.Height = DORVOLIO.ObjectExtensions.ToInt(GV行高度 * dpi缩放)
        ' The font size is used as given and is not scaled by dpi缩放.
        DataGridViewInit1.Font = New System.Drawing.Font("Arial", GV字号)
        DataGridViewInit1.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill
        '允许用户修改数据=False
        DataGridViewInit1.ReadOnly = GVReadOnly
        ' Reordering, resizing, adding and deleting are allowed exactly when the grid is editable.
        DataGridViewInit1.AllowUserToOrderColumns = Not GVReadOnly
        DataGridViewInit1.AllowUserToResizeColumns = Not GVReadOnly
        DataGridViewInit1.AllowUserToResizeRows = Not GVReadOnly

        DataGridViewInit1.AllowUserToAddRows = Not GVReadOnly
        DataGridViewInit1.AllowUserToDeleteRows = Not GVReadOnly
        ' When single-row selection is off, SelectionMode keeps whatever value the grid already
        ' had.
        If GV单行选择 Then
            DataGridViewInit1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        End If

        Return DataGridViewInit1
    End Function

    '********手写实现缓冲********
    Public Shared Sub SetDoubleBuffered(ByVal dgv As Control)
        '获取Datagridview的type
        Dim dgvType As Type = dgv.[GetType]()
        '获取属性DoubleBuffered
        Dim pi As Reflection.PropertyInfo = dgvType.GetProperty("DoubleBuffered", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
        '启用或禁用双缓冲
        pi.SetValue(dgv, True, Nothing)
    End Sub


End Class
