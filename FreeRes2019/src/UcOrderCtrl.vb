' Renders one menu product as an orderable tile. SetItem fills it from a ResOrdersMenu row and
' decides its visibility from the current category, search text or order, while InitItem and
' HideItem reset it for reuse. Clicking the name or price toggles the add, minus and remark
' buttons, and DelayHideBtns hides some of them again after three seconds. Tiles with a picture
' load it through InitPhoto or InitText: each waits on a worker task, then returns to the UI
' thread through Invoke to set the background and replace the label text with images. The click
' handler and the delayed hide share the clic flag.
Imports System.Threading.Tasks
Imports DORVOLIO
Imports DORVOLIO.EnumsRes
Imports DORVOLIO.Models
Imports DORVOLIO.Models.Dto
Imports DORVOLIO.Restaurant
Imports DSAPI.图形图像

Public Class UcOrderCtrl

    Public OrderID As String = ""
    Public ProductID As String = ""
    Public Code As String = ""
    ''' <summary>
    ''' Picture hash taken from the row. Empty means no picture, and initPhoto1 compares it with the
    ''' hash of the cached file to decide whether to fetch the picture again.
    ''' </summary>
    Public PictureMd5 As String
    '菜单待显示的文本
    Public ProductNameStr As String = ""
    ''' <summary>
    ''' Formatted price plus the currency suffix, kept for photo tiles, where the price is shown as
    ''' an image instead of label text.
    ''' </summary>
    Public UnitPriceStr As String = ""

    ''' <summary>
    ''' Empty means the tile holds no product yet. SetItem loads item data only while it is empty or
    ''' G.flagForceRefreshProducts is set, so InitItem and HideItem must clear it before the tile is
    ''' reused.
    ''' </summary>
    Public CategoryID As String = ""
    Dim filename As String = ""
    ''' <summary>
    ''' Set by switchVisable and during a click. If it is still True when the three-second wait
    ''' ends, DelayHideBtns leaves the buttons as they are.
    ''' </summary>
    Dim clic As Boolean = False
    Private 字体1 As Font = New Font("黑体", 12, FontStyle.Bold)

    Private service As New Rservice

    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        AddHandler btnAddmenu.Click, AddressOf ModuleMain.BtnClick
        AddHandler btnMinusmenu.Click, AddressOf ModuleMain.BtnClick
        AddHandler btnPopupOrderRemark.Click, AddressOf ModuleMain.BtnClick

        ' A configured width of 50 or less keeps the designer size. Otherwise the tile becomes a
        ' square scaled by G.dpirate, e.g. 120 with G.dpirate 1.5 gives 180 by 180.
        If service.GetConfigInt(ConfigKey.OrderCtrlWidth, 100) > 50 Then
            Me.Width = CInt(service.GetConfigInt(ConfigKey.OrderCtrlWidth, 100) * G.dpirate)
            Me.Height = Me.Width
        End If
    End Sub

    Public Function isNotMinCtrl() As Boolean
        ' A tile is minimal at 99 scaled pixels or less. With G.dpirate 1.5 the threshold is
        ' 148.5, so the default config of 100 (150 pixels) is not minimal. Minimal tiles never
        ' toggle the buttons; a click sends the add tag straight to ModuleMain.BtnClickII.
        Return Me.Width > 99 * G.dpirate
    End Function

    Public Function isMinCtrl() As Boolean
        Return Not isNotMinCtrl()
    End Function

    Public Sub switchVisable()
        clic = True
        ' With returns enabled, a negative quantity such as -1 still shows the counter and the add
        ' and minus buttons; otherwise only positive quantities show them. The remark button needs
        ' a positive quantity in both modes.
        If service.GetConfigBool(ConfigKey.EnableReturnProducts) Then
            Quantity.Visible = CInt(Quantity.Text) <> 0
            If isNotMinCtrl() Then
                btnPopupOrderRemark.Visible = CInt(Quantity.Text) > 0
                btnMinusmenu.Visible = CInt(Quantity.Text) <> 0
                btnAddmenu.Visible = CInt(Quantity.Text) <> 0
            End If
        Else
            Quantity.Visible = CInt(Quantity.Text) > 0
            If isNotMinCtrl() Then
                btnPopupOrderRemark.Visible = CInt(Quantity.Text) > 0
                btnMinusmenu.Visible = CInt(Quantity.Text) > 0
                btnAddmenu.Visible = CInt(Quantity.Text) > 0
            End If
        End If


    End Sub

    ''' <summary>
    ''' Ignored for empty tiles. On full-size tiles each click toggles the buttons. The minus button
    ''' toggles at zero quantity only when returns are enabled, and the remark button only when the
    ''' quantity is non-zero.
    ''' </summary>
    Private Sub ProductName_MouseClick(sender As Object, e As MouseEventArgs) Handles ProductNameTb.MouseClick, UnitPrice.MouseClick
        If ProductID.Length > 0 Then
            clic = True
            If isNotMinCtrl() Then
                If CInt(Quantity.Text) <> 0 Then
                    btnPopupOrderRemark.Visible = Not btnPopupOrderRemark.Visible
                End If
                btnAddmenu.Visible = Not btnAddmenu.Visible
                If service.GetConfigBool(ConfigKey.EnableReturnProducts) Then
                    btnMinusmenu.Visible = Not btnMinusmenu.Visible
                Else
                    If CInt(Quantity.Text) <> 0 Then
                        btnMinusmenu.Visible = Not btnMinusmenu.Visible
                    End If
                End If

                ' Starts the three-second auto-hide after every toggle, including one that has
                ' just hidden the buttons.
                DelayHideBtns()
            End If
            ' Minimal tiles always, and zero-quantity tiles when quick ordering is on, pass the
            ' add tag on directly, so a single click orders the product.
            If isMinCtrl() OrElse (CInt(Quantity.Text) = 0 _
            AndAlso service.GetConfigBool(ConfigKey.QuicklyOrder)) Then
                ModuleMain.BtnClickII(btnAddmenu.Tag)
            End If

            ' Cleared before the delayed hide runs, so the buttons shown by this click are hidden
            ' after three seconds unless switchVisable sets the flag again.
            clic = False
        End If
    End Sub

    ''' <summary>
    ''' Turns the tile into an empty hidden slot named after its position NO. Clearing CategoryID
    ''' makes the next SetItem load product data.
    ''' </summary>
    Public Sub InitItem(NO As Integer)
        Me.Name = "OrdersMenuInit" & NO

        ProductNameTb.Text = ""
        Quantity.Text = "0"
        UnitPrice.Text = ""

        btnAddmenu.Tag = ""
        btnPopupOrderRemark.Tag = ""
        btnMinusmenu.Tag = ""
        Code = ""
        CategoryID = ""
        Me.Visible = False
    End Sub

    ''' <summary>
    ''' Called for each tile on every refresh, filter or category change. Product fields load only
    ''' on the first call after a reset or when a forced refresh is flagged; later calls only update
    ''' quantity and price and set visibility. Branch order matters: loading wins over search,
    ''' search over the current-order view, and that over category matching.
    ''' </summary>
    Public Sub SetItem(item As ResOrdersMenu, NO As Integer, cateID As String, disablePhoto As Boolean, search As String)
        Me.SuspendLayout()

        Quantity.Visible = False
        btnAddmenu.Visible = False

        btnPopupOrderRemark.Visible = False
        btnMinusmenu.Visible = False
        ' A null or zero quantity leaves the counter hidden with text 0. Any other value shows it
        ' without digit grouping, e.g. 1200 shows as 1200.
        If item.Quantity.HasValue AndAlso CInt(item.Quantity) <> 0 Then
            Quantity.Text = FormatNumber(item.Quantity, 0, , , TriState.False)
            Quantity.Visible = True
        Else
            Quantity.Text = "0"
        End If

        ' Runs on every call, so price changes appear even when product fields are not reloaded.
        ' Photo tiles get the new text through the delayed rendering in InitText.
        If disablePhoto OrElse item.Picture Is Nothing OrElse String.IsNullOrWhiteSpace(item.Picture) Then
            UnitPrice.Text = FormatNumber(item.UnitPrice, 2) & String.Format(" {0}", service.GetConfig(ConfigKey.PrintStrCurrency))
        Else
            UnitPriceStr = FormatNumber(item.UnitPrice, 2) & String.Format(" {0}", service.GetConfig(ConfigKey.PrintStrCurrency))
            InitText()
        End If


        If CategoryID = "" OrElse G.flagForceRefreshProducts Then
            Me.Visible = True
            Me.Name = "OrdersMenu" & item.UserCode '菜单商品的控件名
            ProductID = item.ProductID
            ' A null CategoryID becomes "0".
            CategoryID = item.CategoryID.GetValueOrDefault().ToString
            Code = item.UserCode
            ' Key shared by the three button tags, e.g. NO 3, UserCode A01 and CategoryID 5 give
            ' btnAddmenu:3:A01:5.
            Dim nameSearchKey = String.Format("{0}:{1}:{2}", NO, item.UserCode, item.CategoryID)
            btnAddmenu.Tag = "btnAddmenu:" & nameSearchKey
            btnMinusmenu.Tag = "btnMinusmenu:" & nameSearchKey
            btnPopupOrderRemark.Tag = "btnPopupOrderRemark:" & nameSearchKey
            PictureMd5 = item.Picture

            ' The old images are detached before they are disposed, so the controls never hold a
            ' disposed image while repainting.
            Dim oldName = ProductNameTb.Image, oldPrice = UnitPrice.Image, oldBg = Me.BackgroundImage
            ProductNameTb.Image = Nothing
            UnitPrice.Image = Nothing
            Me.BackgroundImage = Nothing
            DisposeImage(oldName) : DisposeImage(oldPrice) : DisposeImage(oldBg)
            If disablePhoto OrElse item.Picture Is Nothing OrElse String.IsNullOrWhiteSpace(item.Picture) Then
                '没有照片，需要文字显示产品名称
                Dim 菜品编号 As String = If(service.GetConfigBool(ConfigKey.OrderMenuShowCodes), item.UserCode & " ", "")
                ProductNameTb.Text = 菜品编号 & item.ProductName
                UnitPrice.Text = FormatNumber(item.UnitPrice, 2) & String.Format(" {0}", service.GetConfig(ConfigKey.PrintStrCurrency))
                ' An empty or White colour keeps a white tile with dark text. Any other value is
                ' parsed as an HTML colour and gets light text.
                If String.IsNullOrWhiteSpace(item.Color) OrElse item.Color = "White" Then
                    Me.BackColor = Color.White
                    ProductNameTb.ForeColor = Color.Black
                    UnitPrice.ForeColor = Color.DimGray
                Else
                    Me.BackColor = System.Drawing.ColorTranslator.FromHtml(item.Color)
                    ProductNameTb.ForeColor = Color.White
                    UnitPrice.ForeColor = Color.WhiteSmoke
                End If
            Else
                ProductNameStr = item.ProductName
                UnitPriceStr = FormatNumber(item.UnitPrice, 2) & String.Format(" {0}", service.GetConfig(ConfigKey.PrintStrCurrency))
                ProductNameTb.Text = ""
                UnitPrice.Text = ""
                ' Text is cleared here; initPhoto1 shows the name and price after the 800 ms
                ' delay.
                InitPhoto()
            End If

        ElseIf Not search Is Nothing AndAlso search.Length > 0 Then
            ' Prefix mode matches the start of the name, second name or user code, ignoring case,
            ' e.g. "ch" matches "Chicken" but not "Rice Chicken". Otherwise the three fields are
            ' joined and searched anywhere.
            If service.GetConfigBool(ConfigKey.SearchWithPrix) Then

                If item.ProductName?.ToLower().StartsWith(search.ToLower()) _
                    OrElse item.ProductName2?.ToLower().StartsWith(search.ToLower()) _
                    OrElse item.UserCode?.ToLower().StartsWith(search.ToLower()) Then
                    Me.Visible = True
                Else
                    Me.Visible = False
                End If
            Else
                '过滤商品
                Dim searchText = $"{item.ProductName}{item.ProductName2}{item.UserCode}".ToLower()
                If searchText.IndexOf(search.ToLower()) <> -1 Then
                    Me.Visible = True
                Else
                    Me.Visible = False
                End If
            End If
        ElseIf cateID = "thisorder" AndAlso Quantity.Visible Then
            Me.Visible = True
        ElseIf cateID = "" OrElse CategoryID = cateID Then
            Me.Visible = True
        Else
            Me.Visible = False
        End If
        Me.ResumeLayout()
    End Sub

    ''' <summary>
    ''' Like InitItem, but it also hides the buttons and clears ProductID and PictureMd5, so clicks
    ''' are ignored until SetItem loads a product.
    ''' </summary>
    Public Sub HideItem()
        Me.Visible = False
        ProductNameTb.Text = ""
        Quantity.Text = "0"
        UnitPrice.Text = ""
        btnAddmenu.Tag = ""
        btnPopupOrderRemark.Tag = ""
        btnMinusmenu.Tag = ""
        Quantity.Visible = False
        btnAddmenu.Visible = False
        btnPopupOrderRemark.Visible = False
        btnMinusmenu.Visible = False
        Code = ""
        ProductID = ""
        CategoryID = ""
        PictureMd5 = ""
    End Sub

    ''' <summary>
    ''' Runs on the UI thread through InitPhoto. It uses the cached file named by Code under
    ''' G.AppPhotoPath when that file exists, and fetches the picture from the database if the
    ''' file's hash differs from PictureMd5. With no file but a non-empty hash it fetches directly;
    ''' with neither it clears the background. Any failure leaves no background.
    ''' </summary>
    Private Sub initPhoto1()
        If ProductID.Length = 0 Then Exit Sub
        Me.SuspendLayout()

        Try

            filename = $"{G.AppPhotoPath}{Code}.jpg"
            '判断要不要重新加载图片
            If My.Computer.FileSystem.FileExists(filename) Then
                Dim img = ClassProduct.loadProductImg(Code, filename)
                Me.BackgroundImage = (New ImageConverter).ConvertFrom(img)

                Dim md5 = ClassProduct.getBytesMd5Hash(img)
                If PictureMd5.Length > 0 AndAlso PictureMd5 <> md5 Then
                    '照片文件的MD5和DB中的记录不一致
                    Dim oldBg = Me.BackgroundImage
                    Me.BackgroundImage = (New ImageConverter).ConvertFrom(
                        ClassProduct.DownloadPhotoFromDB(ProductID.ToInt, filename, Code))
                    DisposeImage(oldBg)
                End If

            ElseIf PictureMd5.Length > 0 Then
                '文件不存在但是数据库里照片不为空
                Dim photoBytes = ClassProduct.DownloadPhotoFromDB(ProductID.ToInt, filename, Code)
                If (photoBytes IsNot Nothing) Then Me.BackgroundImage = (New ImageConverter).ConvertFrom(photoBytes)
            Else
                Me.BackgroundImage = Nothing
            End If

        Catch ex As Exception
            '图片加载失败的时候需要刷新，才不会卡死
            Me.BackgroundImage = Nothing
        End Try
        Try
            ' A white tile without a picture falls back to plain label text. Any tile with a
            ' picture or a coloured background gets its name and price as 彩色文字图像 output, and the
            ' label text is cleared so only the image shows.
            If Me.BackgroundImage Is Nothing AndAlso Me.BackColor = Color.White Then
                ProductNameTb.ForeColor = Color.Black
                UnitPrice.ForeColor = Color.DimGray
                ProductNameTb.Text = ProductNameStr
                UnitPrice.Text = UnitPriceStr
            Else
                Dim img As New DSAPI.图形图像.彩色文字图像
                With img
                    .画布尺寸 = ProductNameTb.Size
                    .绘制描边 = True
                    .描边颜色 = Color.Brown

                    .左上角偏移量 = New Point(9, 9)
                    .文字清晰度 = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit
                    .字体 = 字体1
                    .文字颜色 = Color.GreenYellow
                    .代码文本 = ProductNameStr '标签文本
                End With
                Dim oldName = ProductNameTb.Image
                ProductNameTb.Image = img.输出图像
                DisposeImage(oldName)
                ProductNameTb.Text = ""

                img = New 彩色文字图像
                With img
                    .画布尺寸 = UnitPrice.Size
                    .绘制描边 = True
                    .描边颜色 = Color.Brown

                    .左上角偏移量 = New Point(35, 10)
                    .文字清晰度 = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit
                    .字体 = UnitPrice.Font
                    .文字颜色 = Color.GreenYellow
                    .代码文本 = UnitPriceStr '标签文本
                End With
                Dim oldPrice = UnitPrice.Image
                UnitPrice.Image = img.输出图像
                DisposeImage(oldPrice)
                UnitPrice.Text = ""
            End If

        Catch ex As Exception

        End Try
        Me.ResumeLayout()
    End Sub


    ''' <summary>
    ''' Same rendering as the second half of initPhoto1, but it leaves the background alone. SetItem
    ''' uses it when only the price string changed on a photo tile.
    ''' </summary>
    Private Sub initTxt1()
        If ProductID.Length = 0 Then Exit Sub
        Me.SuspendLayout()
        Try

            Dim img As New DSAPI.图形图像.彩色文字图像
            With img
                .画布尺寸 = ProductNameTb.Size
                .绘制描边 = True
                .描边颜色 = Color.Brown

                .左上角偏移量 = New Point(9, 9)
                .文字清晰度 = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit
                .字体 = 字体1
                .文字颜色 = Color.GreenYellow
                .代码文本 = ProductNameStr '标签文本
            End With
            Dim oldName = ProductNameTb.Image
            ProductNameTb.Image = img.输出图像
            DisposeImage(oldName)
            ProductNameTb.Text = ""

            img = New 彩色文字图像
            With img
                .画布尺寸 = UnitPrice.Size
                .绘制描边 = True
                .描边颜色 = Color.Brown

                .左上角偏移量 = New Point(35, 10)
                .文字清晰度 = System.Drawing.Text.TextRenderingHint.AntiAliasGridFit
                .字体 = UnitPrice.Font
                .文字颜色 = Color.GreenYellow
                .代码文本 = UnitPriceStr '标签文本
            End With
            Dim oldPrice = UnitPrice.Image
            UnitPrice.Image = img.输出图像
            DisposeImage(oldPrice)
            UnitPrice.Text = ""

        Catch ex As Exception
        End Try
        Me.ResumeLayout()
    End Sub

    ''' <summary>刷新延迟3秒后隐藏按钮自动</summary>
    Public Sub DelayHideBtns()
        ' Returns at once and waits on a pool thread. Invoke moves the check and the visibility
        ' changes onto the UI thread that owns the controls. Only the counter and the remark
        ' button are reset; the add and minus buttons keep their state.
        Task.Run(Async Function()
                     Await Task.Delay(TimeSpan.FromSeconds(3))
                     Me.Invoke(Sub()
                                   If clic Then
                                       Exit Sub
                                   End If
                                   Quantity.Visible = CInt(Quantity.Text) <> 0
                                   btnPopupOrderRemark.Visible = False
                                   clic = False
                               End Sub)
                 End Function)
    End Sub

    ''' <summary>
    ''' Callers assign the replacement image first and then dispose the old one.
    ''' </summary>
    Private Shared Sub DisposeImage(old As Image)
        If old IsNot Nothing Then old.Dispose()
    End Sub

    Delegate Sub initDelegate()

    ''' <summary>
    ''' Fire and forget: initPhoto1 reads the tile fields only when the 800 ms delay ends, so values
    ''' SetItem sets after this call still take effect.
    ''' </summary>
    Public Sub InitPhoto()
        Task.Run(Async Function()
                     Await Task.Delay(TimeSpan.FromMilliseconds(800)) '延迟解决卡顿问题
                     Me.Invoke(Sub() initPhoto1())
                 End Function)
    End Sub

    ''' <summary>
    ''' Same pattern as InitPhoto, with a 500 ms wait before initTxt1 runs on the UI thread.
    ''' </summary>
    Public Sub InitText()
        Task.Run(Async Function()
                     Await Task.Delay(TimeSpan.FromMilliseconds(500)) '延迟解决卡顿问题
                     Me.Invoke(Sub() initTxt1())
                 End Function)
    End Sub

End Class
