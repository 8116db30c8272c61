' Keeps product photos in step between local jpg files, the Products table and a shared in-memory
' cache, and fills the menu-editing panel with reusable product controls. initMenuPhoto reads
' every relevant Products row and caches each local file named after its UserCode. It then either
' downloads the stored Image when the Picture digest differs from the file's MD5, or uploads a
' resized JPEG through saveDB. loadProductImg later serves bytes from that cache, falling back to
' disk. initMenuEdit creates the control pool once, and refreshMenuEdit reuses it, adding controls
' only when products outnumber the pool.
Imports System.Data.SqlClient
Imports System.IO
Imports System.Security.Cryptography
Imports System.Text
Imports DORVOLIO

Public Class ClassProduct

    ''' <summary>
    ''' Scales an image so its longer side is at most 118 pixels while keeping the aspect ratio. The
    ''' result is written back to fileName unless the name is empty. When imgPhoto is passed, the
    ''' file is not read, which is how initMenuPhoto resizes bytes without touching disk.
    ''' </summary>
    Shared Function ResizePic(fileName As String, Optional imgPhoto  As Image  = Nothing) As Image
        If imgPhoto Is Nothing Then
            ' A copy, so that the file is released and can be written back below.
            Using loaded = Image.FromFile(fileName)
                imgPhoto = New Bitmap(loaded)
            End Using
        End If
        '获取图片宽度
        Dim photoWidth As Integer = imgPhoto.Width
        '获取图片高度
        Dim photoHeight As Integer = imgPhoto.Height
        Dim minwidth As Integer = 118
        Dim minheight As Integer = 118
        ' Landscape images wider than 118 are fixed to 118 wide. A landscape image no wider than
        ' 118 fails both tests and goes to the Else branch, because its height is smaller still.
        If photoWidth > photoHeight AndAlso photoWidth > minwidth Then
            Dim newwidth As Integer = minwidth
            '高度
            Dim newheight As Integer = ToInt(photoHeight / (photoWidth / newwidth))
            Dim bitPhoto As Bitmap = New Bitmap(imgPhoto, newwidth, newheight)
            If fileName.Length > 0 Then bitPhoto.Save(fileName)
            imgPhoto = bitPhoto

        ElseIf photoHeight > minheight Then
            Dim newheight As Integer = minheight
            Dim newwidth As Integer = ToInt(photoWidth / (photoHeight / newheight))
            Dim bitPhoto As Bitmap = New Bitmap(imgPhoto, newwidth, newheight)
            If fileName.Length > 0 Then bitPhoto.Save(fileName)
            imgPhoto = bitPhoto

        Else
            ' Both sides already fit the box, so the image is kept at its size and only saved when
            ' a name is given.
            If fileName.Length > 0 Then imgPhoto.Save(fileName)
        End If

        Return imgPhoto
        End Function

    ''' <summary>
    ''' Reads the whole file into memory and returns its MD5 digest as 32 lowercase hex characters.
    ''' A missing file gives an empty string and any error gives "False-" plus the message, so
    ''' callers must tell these three shapes apart.
    ''' </summary>
    Shared Function getFileMd5Hash(filePath As String) As String

        Try
            If My.Computer.FileSystem.FileExists(filePath) Then
                '创建一个MD5对象
                Dim hasher As MD5 = MD5.Create()
                '利用FileInfo类获取文件的大小
                Dim info As New System.IO.FileInfo(filePath)
                Dim fileLength As Long = info.Length
                '使用BinaryReader类的读模式打开我们的文件
                Dim stream As New System.IO.FileStream(filePath, IO.FileMode.Open, IO.FileAccess.Read)
                Dim reader As New System.IO.BinaryReader(stream)
                Dim fileBytes() As Byte = reader.ReadBytes(fileLength)
                reader.Close()
                stream.Close()
                '调用ComputeHash方法进行获取MD卡值
                Dim result As Byte() = hasher.ComputeHash(fileBytes)
                '对返回的数组进行遍历
                Dim fileMD5 As New StringBuilder()
                For i = 0 To result.Length - 1
                    ' "x2" writes each byte as two lowercase hex digits, for example 10 becomes
                    ' "0a", so the 16-byte digest turns into 32 characters.
                    fileMD5.Append(result(i).ToString("x2"))
                Next
                '返回文件获得的MD5结果码  
                Return fileMD5.ToString
            Else
                Return ""
            End If

        Catch ex As Exception
            Return "False-" + ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Hashes the content read from an already open stream, asking for Length bytes from the
    ''' current position.
    ''' </summary>
    Shared Function getFileMd5Hash(fStream As FileStream) As String

        Try
            '创建一个MD5对象
            Dim hasher As MD5 = MD5.Create()
            Dim reader As New System.IO.BinaryReader(fStream)
            Dim fileBytes() As Byte = reader.ReadBytes(ToInt(fStream.Length))
            ' Closing the BinaryReader also closes fStream, so the caller cannot use the stream
            ' after this call.
            reader.Close()
            '调用ComputeHash方法进行获取MD卡值
            Dim result As Byte() = hasher.ComputeHash(fileBytes)
            '对返回的数组进行遍历
            Dim fileMD5 As New StringBuilder()
            For i = 0 To result.Length - 1
                fileMD5.Append(result(i).ToString("x2"))
            Next
            '返回文件获得的MD5结果码  
            Return fileMD5.ToString

        Catch ex As Exception
            Return "False-" + ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Same hex digest for an in-memory array. initMenuPhoto and DownloadPhotoFromDB compare this
    ''' form with the Picture column.
    ''' </summary>
    Shared Function getBytesMd5Hash(originalData As Byte()) As String

        Try

            '创建一个MD5对象
            Dim hasher As MD5 = MD5.Create()

            Dim result As Byte() = hasher.ComputeHash(originalData)
            '对返回的数组进行遍历
            Dim fileMD5 As New StringBuilder()
            For i = 0 To result.Length - 1
                fileMD5.Append(result(i).ToString("x2"))
            Next
            '返回文件获得的MD5结果码  
            Return fileMD5.ToString

        Catch ex As Exception
            Return "False-" + ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Stores image bytes and their digest in the Products row with the given ProductID. It runs on
    ''' its own connection built from G.ConPublic's connection string, and errors are rethrown to
    ''' the caller.
    ''' </summary>
    Shared Sub saveDB(Bytes As Byte(), ProductID As String, md5file As String)

        Try
            Dim IMGConnection As New System.Data.SqlClient.SqlConnection(G.ConPublic.ConnectionString)
            IMGConnection.Open()
            If G.ConPublic.State = ConnectionState.Closed Then G.ConPublic.Open()
            Dim IMGCommand As New System.Data.SqlClient.SqlCommand
            IMGCommand.Connection = IMGConnection
            ' CommandTimeout is in seconds, so 10 * 60000 allows 600000 seconds for large image
            ' writes.
            IMGCommand.CommandTimeout = 10 * 60000
            Dim tableId As String = Now.Ticks.ToString()
            IMGCommand.CommandText = "UPDATE   Products  SET Image =  @bytes ,Picture=@picture WHERE ProductID = @productId"

            IMGCommand.Parameters.Add("@bytes", SqlDbType.Binary).Value = Bytes
            ' A Nothing digest is stored as an empty string, which initMenuPhoto treats like a row
            ' with no picture.
            IMGCommand.Parameters.AddWithValue("@picture", If(md5file, ""))
            IMGCommand.Parameters.AddWithValue("@productId", ProductID)
            IMGCommand.ExecuteScalar()
            IMGConnection.Close()

        Catch ex As Exception
            ' The error goes on to the caller, so that a failed update is not counted as saved.
            Throw
        Finally

        End Try

    End Sub
    ''' <summary>
    ''' Parallel lists: position k of product_images_byte holds the bytes for the UserCode at
    ''' position k here. Both stay Nothing until initMenuPhoto creates them anew on each run.
    ''' </summary>
    Public Shared product_images_index As List(Of String)

    Public Shared product_images_byte As List(Of Byte())

    ''' <summary>
    ''' Counts successful downloads since initMenuPhoto last reset it to zero; the total is shown in
    ''' the upload summary.
    ''' </summary>
    Public Shared downloadpic As Integer = 0

    ''' <summary>
    ''' Runs a text query and returns the first column of the first row. Empty SQL, no rows, DBNull
    ''' and any error all come back as Nothing, so callers only need one null check.
    ''' </summary>
    Shared Function SQL_quiryIMG(Sql_str As String) As Object


        Dim value As Object

        If Sql_str.Length = 0 Then Return Nothing
        Try
            Dim IMGConnection As New System.Data.SqlClient.SqlConnection(G.ConPublic.ConnectionString)
            IMGConnection.Open()
            Try
                If G.ConPublic.State = ConnectionState.Closed Then G.ConPublic.Open()
                Dim IMGCommand As New System.Data.SqlClient.SqlCommand
                Dim readStr As String = ""
                Dim strSql As String = ""
                IMGCommand.Connection = IMGConnection
                IMGCommand.CommandTimeout = 10 * 60000
                IMGCommand.CommandText = Sql_str
                IMGCommand.CommandType = CommandType.Text
                value = ""
                Try
                    ' ExecuteScalar gives Nothing when there are no rows and DBNull.Value when the
                    ' column is null; both are turned into Nothing below.
                    value = IMGCommand.ExecuteScalar
                    If value IsNot Nothing Then

                        If value Is DBNull.Value Then
                            value = Nothing
                        End If
                    Else
                        value = Nothing
                    End If

                Catch ex As Exception

                End Try
                Return value
            Catch ex1 As Exception
                Return Nothing
            Finally
                ' Runs on both return paths, so the connection is closed whether the query
                ' succeeded or not.
                IMGConnection.Close()
            End Try

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Shows the products of one category, optionally filtered by search, by refilling the panel's
    ''' existing controls in order. Index 0 must be the UcSearch control, and index 1 receives
    ''' ItemAdd with the category and category list.
    ''' </summary>
    Shared Sub refreshMenuEdit(flpApp As FlowLayoutPanel,
                                    EditCategoryID As Integer?, search As String)

        Dim startTime As DateTime = Now()

        ' Layout is suspended so that refilling many controls causes one layout pass at
        ' ResumeLayout.
        flpApp.SuspendLayout()
        Dim r As New DORVOLIO.Restaurant.Rservice
        Dim cats = r.LoadCategories
        Dim ucsearch As UcSearch = flpApp.Controls(0)
        ucsearch.Width = 500 * G.dpirate

        Dim mCategoryID As Integer? = Nothing
        ' Only a numeric category id is passed on; otherwise mCategoryID stays Nothing for
        ' GetProducts.
        If DORVOLIO.Restaurant.Rservice.IsNumeric(EditCategoryID) Then
            mCategoryID = Convert.ToInt32(EditCategoryID)
        End If
        ' i is the next panel index to fill. It moves past index 1 only if ItemAdd succeeds, and
        ' products then start at index 2.
        Dim i As Integer = 1
        Try


            Dim item As UcMenuEdit = flpApp.Controls(i)
            item.ItemAdd(mCategoryID, cats)
            i = i + 1
        Catch ex As Exception

        End Try

        log("阶段1-refreshMenuEdit", (Now - startTime).TotalMilliseconds.ToString)

        Dim EnablePhoto As Boolean = True
        Try
            ' Photos stay enabled when the config value cannot be read.
            EnablePhoto = r.GetConfigBool(EnumsRes.ConfigKey.enablePhoto)
        Catch ex As Exception

        End Try
        Dim controls As New List(Of Control)
        Try
            log("阶段2-refreshMenuEdit", (Now - startTime).TotalMilliseconds.ToString)

            Dim products = r.GetProducts(EnablePhoto, mCategoryID, search, False)
            For Each p In products
                Dim item As UcMenuEdit = Nothing
                Dim blnAdd As Boolean = False
                Try
                    ' Reuses the control at index i when the panel has one. With a search control
                    ' plus 5 items and 7 products, indexes 2 to 5 are reused and UcCtrl6 to
                    ' UcCtrl8 are created.
                    If flpApp.Controls.Count >= i + 1 Then
                        item = flpApp.Controls(i)
                        ' A reused control is made visible again, since it may have been blanked
                        ' by an earlier refresh.
                        item.Visible = True
                    End If
                Catch ex As Exception

                End Try

                If item Is Nothing Then
                    item = New UcMenuEdit()
                    blnAdd = True
                    item.Name = "UcCtrl" & i
                End If

                item.SetItem(p, cats)
                If blnAdd Then
                    controls.Add(item)
                End If

                i = i + 1
            Next
            ' New controls are gathered and added in one AddRange after the loop, so panel indexes
            ' still line up with i.
            If controls.Count > 0 Then
                flpApp.Controls.AddRange(controls.ToArray)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        log("修改-refreshMenuEdit", (Now - startTime).TotalMilliseconds.ToString)
        Try
            ' Controls from index i onward are left over from a longer earlier list. They are
            ' blanked rather than removed, so the pool keeps its size for later refreshes.
            For jump As Integer = i To flpApp.Controls.Count - 1
                Try
                    Dim item As UcMenuEdit = flpApp.Controls(jump)
                    If item IsNot Nothing Then
                        item.BlankItem()
                    End If
                Catch ex As Exception

                End Try
            Next
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


        flpApp.ResumeLayout()

        log("完成-refreshMenuEdit", (Now - startTime).TotalMilliseconds.ToString)
    End Sub

    ''' <summary>
    ''' Reads Products.Image, writes it to filename with "*" replaced by "_", and stores its digest
    ''' back into Picture. It then puts the bytes into the cache under UserCode. It returns Nothing
    ''' when the row has no image, and returns the bytes even if the file write or update fails.
    ''' </summary>
    Public Shared Function DownloadPhotoFromDB(ProductID As Integer, filename As String, UserCode As String) As Byte()

        Dim tempSql As String = String.Format("SELECT [Image] FROM Products where ProductID={0}", ProductID)

        Dim theImageData As Object = SQL_quiryIMG(tempSql)
        Dim bytes As Byte() = theImageData
        If theImageData Is Nothing Then
            Return Nothing
        End If

        Try
            filename = filename.Replace("*", "_")
            IO.File.WriteAllBytes(filename, bytes)
            Dim Md5local As String = getBytesMd5Hash(bytes)

            SQL_quiry1(String.Format("UPDATE Products SET Picture='{0}' WHERE ProductID = {1}", Md5local, ProductID))

            ' product_images_index must already exist from initMenuPhoto; if it is Nothing, the
            ' exception is caught and only logged.
            Dim imageIndex As Integer = product_images_index.IndexOf(UserCode)
            If imageIndex = -1 Then
                product_images_index.Add(UserCode)
                product_images_byte.Add(bytes)
                log(String.Format("下载并缓存本地图片:{0}", UserCode), "initMenuPhoto")
            Else
                ' The key is already UserCode, so only the cached bytes actually change.
                product_images_index.Item(imageIndex) = UserCode
                product_images_byte.Item(imageIndex) = bytes
                log(String.Format("下载并替换本地图片缓存:{0}", UserCode), "initMenuPhoto")
            End If
            log("DownloadPhotoFromDB : ", filename)
            downloadpic = downloadpic + 1
        Catch ex As Exception
            log(String.Format("Err ! DownloadPhotoFromDB : {0} Err: {1}", filename, ex.Message), "")

        End Try

        Return bytes
    End Function

    ''' <summary>
    ''' Returns cached bytes for Code when present, otherwise reads filename from disk. The disk
    ''' read is not caught, so a missing file raises to the caller.
    ''' </summary>
    Public Shared Function loadProductImg(Code As String, filename As String) As Byte()

        Dim bytes() As Byte
        Dim imageIndex As Integer = -1

        ' Before initMenuPhoto has run, the cache is Nothing and every call reads from disk.
        If ClassProduct.product_images_index IsNot Nothing Then
            imageIndex = ClassProduct.product_images_index.IndexOf(Code)
        End If

        If imageIndex > -1 Then
            bytes = ClassProduct.product_images_byte.Item(imageIndex)
        Else
            bytes = IO.File.ReadAllBytes(filename)
            log(String.Format("读取存在本地图片:{0}", Code), "loadProductImg")
        End If

        Return bytes
    End Function

    ''' <summary>
    ''' Builds the control pool on a worker task: the search control named UcCtrl0, then UcMenuEdit
    ''' controls numbered from 1. The controls are added on the UI thread after the await.
    ''' </summary>
    Public Shared Async Sub initMenuEdit(flpApp As FlowLayoutPanel)

        log("-初始化商品-", "")
        flpApp.SuspendLayout()
        Try

            Dim controls = Await Task.Run(Function()
                                              Dim res As New List(Of Control)
                                              Dim ucsearch As New UcSearch
                                              ucsearch.type = EnumsRes.BtnFunction.MenuEditSerch
                                              ucsearch.Name = "UcCtrl0"
                                              res.Add(ucsearch)

                                              Dim r As New DORVOLIO.Restaurant.Rservice
                                              Dim i = r.ProductCount
                                              log("--商品总数--initMenuEdit", i.ToString())
                                              ' Large menus only get enough controls for the first
                                              ' category, ordered by PrintGroup then CategoryID;
                                              ' refreshMenuEdit creates more when needed.
                                              If i > 100 Then
                                                  Dim FIRSTCATEGORY As String = "SELECT count(*) FROM Products where CategoryID = (SELECT top 1 CategoryID FROM Categories ORDER BY PrintGroup,CategoryID)"

                                                  i = Convert.ToInt32(SQL_quiry1(FIRSTCATEGORY))
                                                  log("--初始化类别1--initMenuEdit", i.ToString())

                                              End If


                                              ' Creates one more control than the product count
                                              ' because refreshMenuEdit gives index 1 to ItemAdd.
                                              ' For 250 products with 30 in the first category, 31
                                              ' controls are made.
                                              For indexctrl As Integer = 1 To ToInt(i) + 1

                                                  Dim item As New UcMenuEdit
                                                  item.ItemInit(indexctrl)
                                                  res.Add(item)
                                              Next
                                              Return res

                                          End Function)

            If controls.Count > 0 Then
                flpApp.Controls.AddRange(controls.ToArray)
            End If


        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


        flpApp.ResumeLayout()

        log("初始化商品OK", "")
    End Sub

    ''' <summary>
    ''' Syncs product photos with the database. upload also includes rows without a Picture digest
    ''' and uploads their local files; forceupload uploads every local file whatever the stored
    ''' digest.
    ''' </summary>
    Public Shared Async Sub initMenuPhoto(Optional upload As Boolean = False, Optional forceupload As Boolean = False)

        Await Task.Run(Async Function()

                           Dim tempsql As String

                           Dim uploadCount As Integer = 0
                           downloadpic = 0
                           tempsql = "Select  ProductID,Usercode,Picture  FROM Products"
                           If Not upload Then
                               tempsql = tempsql & " where Picture Is Not null"
                           End If

                           ' Each run replaces the cache, so it holds only files found during this
                           ' run plus any downloads.
                           ClassProduct.product_images_index = New List(Of String)
                           ClassProduct.product_images_byte = New List(Of Byte())
                           Dim tempCMD As New SqlCommand

                           Dim IMGConnection As New System.Data.SqlClient.SqlConnection(G.ConnectionString)
                           Do
                               Try

                                   IMGConnection.Open()

                                   tempCMD.Connection = IMGConnection
                                   tempCMD.CommandText = tempsql
                                   Dim tempreader = tempCMD.ExecuteReader
                                   While tempreader.Read
                                       Try
                                           ' Rows with an empty digest are skipped unless upload
                                           ' is set.
                                           If (tempreader.Item("Picture").ToString.Length > 0) OrElse upload Then


                                               Dim filename As String = String.Format("{0}{1}.jpg", G.AppPhotoPath, tempreader.Item("UserCode"))

                                               If My.Computer.FileSystem.FileExists(filename) Then

                                                   Dim bytes = IO.File.ReadAllBytes(filename)

                                                   Dim md5filehashLocal As String = getBytesMd5Hash(bytes)
                                                   ' The local file is cached before any download, and
                                                   ' DownloadPhotoFromDB later replaces that entry in
                                                   ' place.
                                                   ClassProduct.product_images_index.Add(tempreader.Item("UserCode").ToString)
                                                   ClassProduct.product_images_byte.Add(bytes)


                                                   ' A stored digest that differs from the local file
                                                   ' means the database image is newer, so it
                                                   ' overwrites the file and cache; equal digests need
                                                   ' no further work.
                                                   If (forceupload = False AndAlso tempreader.Item("Picture").ToString.Length > 0) AndAlso tempreader.Item("Picture").ToString <> md5filehashLocal Then
                                                       Await Task.Run(Sub()
                                                                          DownloadPhotoFromDB(ToInt(tempreader.Item("ProductID").ToString), filename, tempreader.Item("UserCode").ToString)
                                                                      End Sub)
                                                   ElseIf forceupload OrElse (upload AndAlso tempreader.Item("Picture").ToString.Length = 0) Then

                                                       Try
                                                           ' An empty file name makes ResizePic return the
                                                           ' scaled image without writing any file.
                                                           Dim resizedPhoto = ResizePic("", (New ImageConverter).ConvertFrom(bytes))
                                                           Dim jpegStream As IO.MemoryStream = New IO.MemoryStream()
                                                           Try
                                                               resizedPhoto.Save(jpegStream, Drawing.Imaging.ImageFormat.Jpeg)
                                                           Catch ex As Exception
                                                           End Try

                                                           jpegStream.Flush()
                                                           Dim jpegBytes = jpegStream.ToArray
                                                           saveDB(jpegBytes, tempreader.Item("ProductID").ToString, md5filehashLocal)
                                                           uploadCount = uploadCount + 1
                                                       Catch ex As Exception
                                                       End Try

                                                   End If
                                               Else
                                                   ' No local file exists but the database has a
                                                   ' digest, so the stored image is downloaded to
                                                   ' create it.
                                                   If tempreader.Item("Picture").ToString.Length > 0 Then
                                                       Await Task.Run(Sub()
                                                                          DownloadPhotoFromDB(ToInt(tempreader.Item("ProductID").ToString), filename, tempreader.Item("UserCode").ToString)
                                                                      End Sub)

                                                   End If

                                               End If

                                           End If
                                       Catch ex As Exception

                                       End Try

                                   End While
                                   tempreader.Close()
                                   IMGConnection.Close()
                               Catch ex As Exception
                                   MsgBox(ex.Message)
                               End Try

                               ' Exit Do makes the loop body run exactly once.
                               Exit Do
                           Loop

                           If upload Then
                               ' The download and upload counts are reported only when an upload
                               ' run was requested.
                               MsgBox("下载新图片 " & downloadpic & Environment.NewLine & "上传更新本地图片 " & uploadCount)
                           Else

                               If downloadpic > 0 Then

                               End If
                           End If

                       End Function)
    End Sub

End Class
