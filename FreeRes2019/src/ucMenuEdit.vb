' A user control that shows one menu product as a row and lets the user view, edit, add or delete
' it through an Rservice instance. SetItem fills the fields from a product, ItemAdd prepares an
' add-mode row with the next product code, and BlankItem hides and clears a row for reuse. The
' save button toggles modes: the first press reloads categories and unlocks the fields through
' reload, and the second writes the fields into the shared item and saves it, or deletes it if the
' delete box is ticked. Photos are hashed, stored through saveDB and cached in the module-level
' image lists, and existing photos load after a delay on the UI thread.
Imports DORVOLIO
Imports DORVOLIO.EnumsRes
Imports DORVOLIO.Models.Restaurant
Imports DORVOLIO.Restaurant
Imports DSAPI
Imports FreeRes2019.ModuleMain

Public Class UcMenuEdit
    ''' <summary>
    ''' True while the fields are unlocked; btnSave_Click flips it and reload copies it to every
    ''' input's Enabled state.
    ''' </summary>
    Public isEditing As Boolean
    ''' <summary>
    ''' btnSave_Click does nothing while this has no value. ItemInit and BlankItem set 0, ItemAdd
    ''' sets the new code as an integer, and SetItem copies the product's ID.
    ''' </summary>
    Public ProductID As Integer?
    Public ProductCategoryID As Integer?
    ''' <summary>
    ''' Hash recorded with the product; initPhoto1 compares it with the hash of the local file to
    ''' decide whether to fetch the photo again.
    ''' </summary>
    Public PictureMd5 As String
    Dim service As New Rservice
    ''' <summary>
    ''' SetItem replaces this object, and the save and add handlers only overwrite some properties.
    ''' Any property they don't assign keeps its value from the last SetItem or photo change.
    ''' </summary>
    Public item As New ResProducts
    ''' <summary>
    ''' Local photo path built from Code; 改变图片 and initPhoto1 both rebuild it before use.
    ''' </summary>
    Dim filename As String = ""
    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()
        Dim toolTip1 As New ToolTip()
        toolTip1.SetToolTip(Me.Tax, "税率 IVA")
        Dim toolTip2 As New ToolTip()
        toolTip2.SetToolTip(Me.Option2, "指定打印通道")
        Dim toolTip4 As New ToolTip()
        toolTip4.SetToolTip(Me.UnitPrice2, "价格2")
        Dim toolTip5 As New ToolTip()
        toolTip5.SetToolTip(Me.UnitPrice, "价格1")
        Dim toolTip6 As New ToolTip()
        toolTip6.SetToolTip(Me.lbColor, "菜按钮颜色")
    End Sub

    ''' <summary>
    ''' One button toggles view and edit mode. The first press loads categories and unlocks the
    ''' fields, and the second press saves or deletes.
    ''' </summary>
    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        Try
            If Not ProductID.HasValue Then Return
            If isEditing Then
                ' The box is unticked before the dialog, so the row is not left marked whichever
                ' answer is given. Exit Sub skips reload and the refresh flag below.
                If CheckBoxDel.Checked Then
                    CheckBoxDel.Checked = False
                    Dialog1.LabelInfo.Text = "确认删除项目？"
                    If Dialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
                        service.DeleteProduct(ProductID.Value)
                        BtnClickII("MenuDel:" & ProductCategoryID)
                    End If
                    Dialog1.Dispose()
                    Exit Sub
                End If
                ' GetHashCode of a boxed Integer is the integer itself, so this yields the
                ' selected CategoryID. If nothing is selected it throws, and the outer Catch shows
                ' the message.
                ProductCategoryID = CategoryID.SelectedValue.GetHashCode()
                item.UserCode = Code.Text
                item.BarCode = Code.Text

                item.ProductName = ProductName.Text
                item.CategoryID = ProductCategoryID
                item.UnitPrice = UnitPrice.Value

                item.UnitPrice2 = UnitPrice2.Value
                item.Discount = 0
                item.limitQty = -1

                item.Parent = Parent.Text
                ' A zero tax means the configured default percentage divided by 100. For example,
                ' a config of 21 gives 0.21.
                item.Tax = If(Tax.Value = 0, service.GetConfigInt(ConfigKey.DefaultTax, 0) / 100, Tax.Value)
                item.Option2 = CInt(Option2.Value)

                item.Color = ColorTranslator.ToHtml(Me.lbColor.BackColor)
                ' Keeps the loaded quantity and turns Nothing into 0.
                item.UnitsOnOrder = If(item.UnitsOnOrder, 0)
                service.EditProduct(item)

                isEditing = False
                btnSave.BackColor = Color.DarkGray
            Else
                isEditing = True
                btnSave.BackColor = Color.OrangeRed
                ' Categories are reloaded each time edit mode starts. A load failure is swallowed,
                ' so the row still unlocks.
                Try
                    Dim ds As List(Of ResCategories) = service.LoadCategories()
                    Me.CategoryID.DataSource = ds
                    Me.CategoryID.DisplayMember = "CategoryName"
                    Me.CategoryID.ValueMember = "CategoryID"
                    If Not ProductCategoryID.HasValue Then
                        Me.CategoryID.SelectedIndex = 0
                    Else
                        Me.CategoryID.SelectedValue = ProductCategoryID
                    End If
                Catch ex As Exception
                End Try
            End If
            ' Runs after both branches, so the controls always match the new isEditing.
            reload()
            G.flagForceRefreshProducts = True
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Code.Enabled follows isEditing and every other input copies it. The delete box is only
    ''' visible in edit mode, so deleting needs one press to unlock first.
    ''' </summary>
    Public Sub reload()
        Code.Enabled = isEditing
        ProductName.Enabled = Code.Enabled
        UnitPrice.Enabled = Code.Enabled
        UnitPrice2.Enabled = Code.Enabled
        Parent.Enabled = Code.Enabled
        lbColor.Enabled = Code.Enabled
        CategoryID.Enabled = Code.Enabled
        CheckBoxDel.Visible = Code.Enabled
        LabelPhoto.Enabled = Code.Enabled
        Tax.Enabled = Code.Enabled
        Option2.Enabled = Code.Enabled
    End Sub

    ''' <summary>
    ''' Resets the row's fields and names the control "UcCtrl" plus NO. The AddHandler below
    ''' attaches BtnClick on every call, and it runs alongside btnAdd_Click.
    ''' </summary>
    Public Sub ItemInit(ByVal NO As Integer)
        Me.SuspendLayout()

        Code.Text = ""
        Parent.Text = ""
        ProductName.Text = ""
        UnitPrice.Value = 0.00
        UnitPrice2.Value = 0.00
        ProductCategoryID = Nothing
        ProductID = 0
        ' The default tax is a percentage scaled to a fraction: 10 becomes 0.1.
        Tax.Value = (service.GetConfigInt(ConfigKey.DefaultTax, 0) / 100).ToDecimal()
        Option2.Value = 0

        Me.Name = "UcCtrl" & NO
        AddHandler btnAdd.Click, AddressOf BtnClick
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Switches the row to add mode. btnAdd is shown and btnSave hidden, and the inputs are
    ''' unlocked directly without changing isEditing.
    ''' </summary>
    Public Sub ItemAdd(EditCategoryID As Integer?, ds As List(Of ResCategories))
        Me.SuspendLayout()
        btnAdd.Visible = True
        btnSave.Visible = False
        Code.Enabled = True
        ProductName.Enabled = True
        UnitPrice.Enabled = True
        UnitPrice2.Enabled = True
        Parent.Enabled = True
        lbColor.Enabled = True
        Tax.Enabled = True
        Option2.Enabled = True
        CategoryID.Enabled = True
        CheckBoxDel.Checked = False
        CheckBoxDel.Visible = False

        '初始化的时候 自动载入新的Code
        Code.Text = service.NextProductCode.ToString()

        ProductName.Text = ""
        UnitPrice.Value = 0.00
        UnitPrice2.Value = 0.00
        ' btnAdd_Click sends this as the product ID only when G.isAppVer is set.
        ProductID = Code.Text.ToInt()
        Tax.Value = (service.GetConfigInt(ConfigKey.DefaultTax, 0) / 100).ToDecimal()

        LabelPhoto.Enabled = True
        ProductCategoryID = Nothing
        Try
            ' A caller can pass one category list for many rows; Nothing makes this row load its
            ' own.
            ds = If(ds, service.LoadCategories())
            Me.CategoryID.DataSource = ds
            Me.CategoryID.DisplayMember = "CategoryName"
            Me.CategoryID.ValueMember = "CategoryID"
            If EditCategoryID.HasValue Then
                Me.CategoryID.SelectedValue = EditCategoryID
            Else
                Me.CategoryID.SelectedIndex = 0
            End If
        Catch ex As Exception

        End Try
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Hides and clears the row but leaves item and isEditing untouched.
    ''' </summary>
    Public Sub BlankItem()
        Me.Visible = False
        PictureBox1.Image = Nothing
        Code.Text = ""
        Parent.Text = ""
        ProductName.Text = ""
        UnitPrice.Value = 0.00
        UnitPrice2.Value = 0.00
        ProductCategoryID = Nothing
        ProductID = 0
        CategoryID.Text = ""
        Tax.Value = (service.GetConfigInt(ConfigKey.DefaultTax, 0) / 100).ToDecimal()
        Option2.Value = 0
    End Sub

    Public Sub SetItem(ByVal item As ResProducts, ds As List(Of ResCategories))
        Me.SuspendLayout()

        Me.item = item
        ' After this line ds is never Nothing, so the same If inside the Try reuses it.
        ds = If(ds, service.LoadCategories())

        Code.Text = item.UserCode
        Parent.Text = item.Parent
        ProductName.Text = item.ProductName

        ' FormatNumber rounds to two decimals as text before conversion, so 3.456 becomes 3.46.
        UnitPrice.Value = FormatNumber(item.UnitPrice, 2).ToDecimal()
        UnitPrice2.Value = FormatNumber(If(item.UnitPrice2, 0), 2).ToDecimal()


        ProductCategoryID = item.CategoryID
        Try
            ds = If(ds, service.LoadCategories())

            Me.CategoryID.DataSource = ds
            Me.CategoryID.DisplayMember = "CategoryName"
            Me.CategoryID.ValueMember = "CategoryID"
        Catch ex As Exception
        End Try
        ' The selection is made by display text after binding. ProductCategoryID keeps the ID that
        ' edit mode later selects by value.
        CategoryID.Text = item.CategoryName

        PictureBox1.Image = Nothing
        PictureMd5 = item.Picture
        ProductID = item.ProductID
        Tax.Value = item.Tax.ToDecimal()
        Option2.Value = If(item.Option2, 0)

        ' A photo is fetched only when the product carries a hash, and InitPhoto fetches it later.
        If String.IsNullOrWhiteSpace(item.Picture) Then
            PictureBox1.Image = Nothing
        Else
            '异步方法
            InitPhoto()
        End If

        ' An empty colour shows white. Otherwise the value is an HTML colour string, the same form
        ' the save handlers write with ToHtml.
        If item.Color Is Nothing OrElse item.Color.Length = 0 Then
            lbColor.BackColor = Color.White
        Else
            lbColor.BackColor = ColorTranslator.FromHtml(item.Color)
        End If

        ' Applies the current isEditing, so a row refilled while in edit mode stays unlocked.
        reload()

        Me.ResumeLayout()

    End Sub

    ''' <summary>
    ''' Nothing is added without a name. When G.isAppVer is off, item.ProductID keeps whatever value
    ''' the item already had.
    ''' </summary>
    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Try
            If ProductName.Text.Length = 0 Then Exit Sub
            If G.isAppVer Then
                item.ProductID = CInt(ProductID)
            End If
            item.BarCode = Code.Text
            item.UserCode = Code.Text
            item.ProductName = ProductName.Text
            item.CategoryID = DirectCast(CategoryID.SelectedValue, Integer?)
            item.UnitPrice = UnitPrice.Value
            item.UnitPrice2 = UnitPrice2.Value
            item.Tax = Tax.Value
            item.Option2 = Option2.Value
            item.Discount = 0
            item.limitQty = -1

            item.Parent = Parent.Text

            item.Color = ColorTranslator.ToHtml(Me.lbColor.BackColor)

            item.UnitsOnOrder = 0

            service.AddProduct(item)
            ' The product list is flagged for refresh before BtnClickII is told which category
            ' gained an item.
            G.flagForceRefreshProducts = True
            BtnClickII("MenuAdd:" & CategoryID.SelectedValue.ToString)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub Me_Load(sender As Object, e As EventArgs) Handles Me.Load
        ForeachPanelControls(Me)
    End Sub

    Private Sub LabelPhoto_Click(sender As Object, e As EventArgs) Handles LabelPhoto.Click
        改变图片()
    End Sub


    Private Sub PictureBox1_Click(sender As Object, e As EventArgs) Handles PictureBox1.Click
        改变图片()
    End Sub

    ''' <summary>
    ''' Outside edit mode this only opens the photo folder, and only if this code's jpg exists. In
    ''' edit mode it lets the user pick a new image for the product.
    ''' </summary>
    Private Sub 改变图片()
        If Not isEditing Then

            Try
                filename = $"{G.AppPhotoPath}{Code.Text}.jpg"
                ' An asterisk cannot appear in a Windows file name, so codes containing one map to
                ' an underscore.
                filename = filename.Replace("*", "_")
                If My.Computer.FileSystem.FileExists(filename) Then
                    System.Diagnostics.Process.Start(G.AppPhotoPath)
                End If
            Catch ex As Exception
                PictureBox1.Image = Nothing
            End Try
        Else
            filename = $"{G.AppPhotoPath}{Code.Text}.jpg"
            filename = filename.Replace("*", "_")
            If Not My.Computer.FileSystem.DirectoryExists(G.AppPhotoPath) Then
                My.Computer.FileSystem.CreateDirectory(G.AppPhotoPath)
            End If

            Try
                Dim fileDialog As OpenFileDialog
                fileDialog = New OpenFileDialog
                fileDialog.Filter = "图像文件|*.bmp;*.jpg;*.gif;*.png|所有文件|*.*"
                If fileDialog.ShowDialog = DialogResult.OK Then
                    If fileDialog.FileName.Length > 0 Then
                        Dim bytes As Byte() = System.IO.File.ReadAllBytes(fileDialog.FileName)
                        ' The hash of the chosen file becomes the product's Picture value, which
                        ' initPhoto1 later checks against.
                        Dim md5 = getBytesMd5Hash(bytes)
                        item.Picture = md5

                        Try
                            PictureBox1.Image = New ImageConverter().ConvertFrom(bytes)

                            Dim ms As New System.IO.MemoryStream()
                            Try
                                ' Re-encoding as JPEG makes the stored and cached bytes JPEG
                                ' whatever the source format was. If encoding fails, the stream
                                ' stays empty and buf is empty.
                                PictureBox1.Image.Save(ms, System.Drawing.Imaging.ImageFormat.Jpeg)
                            Catch ex_2 As Exception
                            End Try
                            ms.Flush()
                            Dim buf As Byte() = ms.ToArray

                            saveDB(buf, ProductID.ToString, md5)
                            ' The item keeps the photo too, so that the next save writes it back with the row.
                            item.Image = buf

                            ' product_images_index and product_images_byte are parallel lists:
                            ' position i of one matches position i of the other. They are updated
                            ' here so the cache holds the new photo at once.
                            Dim index = product_images_index.IndexOf(Me.Code.Text)
                            '先于对话框 提前更新缓存
                            If index = -1 Then
                                product_images_index.Add(Code.Text)
                                product_images_byte.Add(buf)
                                log($"缓存本地图片:{Code.Text}", NameOf(改变图片))
                            Else
                                product_images_index(index) = Code.Text
                                product_images_byte(index) = buf
                                log($"替换本地图片缓存:{Code.Text}", NameOf(改变图片))

                            End If


                        Catch ex As Exception
                            ' If conversion or caching fails, the image currently in the box is
                            ' written to the local jpg instead.
                            PictureBox1.Image.Save(filename, System.Drawing.Imaging.ImageFormat.Jpeg)
                        End Try


                        ' Here Parent is the text field declared on this control, not the
                        ' container, and it receives the photo's file name.
                        Me.Parent.Text = Code.Text & ".jpg"
                        G.flagForceRefreshProducts = True

                    End If
                End If
            Catch ex As Exception
                ' The error text follows the language setting: Spanish for es-ES, otherwise
                ' Chinese.
                If S.Language = "es-ES" Then
                    MsgBox("Formato err")
                Else
                    MsgBox("文件不存在或者格式不能识别")
                End If
            End Try

        End If
    End Sub



    ''' <summary>
    ''' 设置图片
    ''' </summary>
    Private Sub initPhoto1()
        Try
            ' Rows with no ID or ID 0, such as blank or reset rows, never load a photo.
            If If(ProductID, 0) = 0 Then Return
            filename = $"{G.AppPhotoPath}{Code.Text}.jpg"
            filename = filename.Replace("*", "_")
            ' The local file is shown first. If its hash differs from the product's recorded hash,
            ' the photo is fetched from the database instead.
            If My.Computer.FileSystem.FileExists(filename) Then
                Dim buf As Byte() = loadProductImg(Code.Text, filename)
                PictureBox1.Image = New ImageConverter().ConvertFrom(buf)
                Dim md5 = getBytesMd5Hash(buf)
                If PictureMd5.Length > 0 AndAlso Not PictureMd5 = md5 Then
                    PictureBox1.Image = New ImageConverter().ConvertFrom(DownloadPhotoFromDB(ProductID.Value, filename, Code.Text))
                End If
            Else
                ' With no local file, a download is attempted only when the product has a recorded
                ' hash.
                If PictureMd5.Length > 0 Then
                    Dim bytes As Byte() = DownloadPhotoFromDB(ProductID.Value, filename, Code.Text)
                    If bytes IsNot Nothing Then
                        PictureBox1.Image = New ImageConverter().ConvertFrom(bytes)
                    End If
                Else
                    PictureBox1.Image = Nothing
                End If
            End If
        Catch ex As Exception

            ' Any failure, including unreadable image bytes, leaves the box empty instead of
            ' showing an error.
            PictureBox1.Image = Nothing
        End Try
    End Sub



    Private Sub lbColor_MouseClick(sender As Object, e As MouseEventArgs) Handles lbColor.MouseClick
        ColorDialog1.Color = lbColor.BackColor
        ' Cancelling the dialog keeps the current colour.
        If ColorDialog1.ShowDialog = Windows.Forms.DialogResult.Cancel Then Return
        lbColor.BackColor = ColorDialog1.Color
    End Sub

    ''' <summary>
    ''' Entering or clicking any numeric field selects its whole content, so typing replaces the old
    ''' value.
    ''' </summary>
    Private Sub UnitPrice_Enter(sender As Object, e As EventArgs) Handles UnitPrice.Enter, UnitPrice.MouseDown, UnitPrice2.Enter, UnitPrice2.MouseDown, Tax.Enter, Tax.MouseDown, Option2.Enter, Option2.MouseDown
        ext.SelectAll(sender)
    End Sub

    ' Shared by every row, so the category box of each row uses the same two fonts for the life
    ' of the program.
    Shared ReadOnly categoryFocusFont As New Font("Microsoft Sans Serif", 14)
    Shared ReadOnly categoryNormalFont As New Font("宋体", 12)

    ''' <summary>
    ''' Enlarges the category box while it has focus; LostFocus restores the normal font.
    ''' </summary>
    Private Sub CategoryID_GotFocus(sender As Object, e As EventArgs) Handles CategoryID.GotFocus
        Me.CategoryID.Font = categoryFocusFont
    End Sub

    Private Sub CategoryID_LostFocus(sender As Object, e As EventArgs) Handles CategoryID.LostFocus
        Me.CategoryID.Font = categoryNormalFont
    End Sub

    ''' <summary>
    ''' Waits 800 ms on a pool thread, then runs initPhoto1 through Invoke because it touches
    ''' PictureBox1. initPhoto1 reads Code and ProductID when it runs, so a row refilled during the
    ''' delay loads the newer product.
    ''' </summary>
    Public Sub InitPhoto()
        Task.Run(Async Function()
                     Await Task.Delay(TimeSpan.FromMilliseconds(800))
                     Me.Invoke(Sub() initPhoto1())
                 End Function)
    End Sub
End Class
