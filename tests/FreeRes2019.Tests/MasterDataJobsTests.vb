Imports System.Drawing
Imports System.IO
Imports System.Windows.Forms
Imports DORVOLIO.Models.Dto
Imports DORVOLIO.Models.Restaurant
Imports DORVOLIO.Restaurant
Imports FreeRes2019.My

''' <summary>The master data jobs: categories, products and photos, product list, tables and groups, users; each from the
''' program's start on a new database of the SQL Server stand-in, through the handlers of the controls.</summary>
<Collection("Program state"), AnswersEnd>
Public Class MasterDataJobsTests

    ''' <summary>Runs FormInit, then prepare (data a user made before), shows FormRes and waits until ready.</summary>
    Private Shared Function Start(server As SqlServerStandIn, prepare As Action(Of Rservice), ready As Func(Of FormRes, Boolean)) As FormRes
        ' prepare runs on a new Rservice when one is given; ?. skips Nothing. The form counts as
        ' ready once the menu editor holds more than one control and ready also holds, with 60
        ' given as the limit.
        Return OrderJobsProgram.StartOn(server, Sub() prepare?.Invoke(New Rservice), Function(form) form.flpMenuEdit.Controls.Count > 1 AndAlso ready(form), 60)
    End Function

    ''' <summary>Answers OK to the next confirmation (Dialog1) the program asks.</summary>
    Private Shared Sub ConfirmNextDialog()
        ' The handler sets OK as soon as the default Dialog1 is shown. That closes the modal
        ' confirmation, so the click that asked for it carries on.
        AddHandler MyProject.Forms.Dialog1.Shown, Sub(s, e) CType(s, Form).DialogResult = DialogResult.OK
    End Sub

    <Fact>
    Public Sub CategoryEditorAddsRenamesAndDeletesACategory()
        Using server As New SqlServerStandIn()
            ' The form is ready once the add row, tagged CategoryAdd:Add, is listed.
            Dim form = Start(server, Nothing, Function(f) f.flpCategoryEdit.Controls.OfType(Of UcCategoryEdit)().Any(Function(c) c.btnAdd.Tag = "CategoryAdd:Add"))
            form.btnLeft3.PerformClick()
            ' The add row is the last control in the list.
            Dim add = form.flpCategoryEdit.Controls.OfType(Of UcCategoryEdit)().Last()
            ' An add with no name stores nothing.
            add.btnAdd.PerformClick()
            Assert.Null(server.Rows("SELECT CategoryID FROM Categories").FirstOrDefault())
            add.CategoryName.Text = "Postres"
            ' CheckBoxCook maps to PrintCookTicket, which gives Postres|True|False.
            add.CheckBoxCook.Checked = True
            add.btnAdd.PerformClick()
            Assert.Equal("Postres|True|False", server.Rows("SELECT CategoryName, PrintCookTicket, PrintCookTicket2 FROM Categories").FirstOrDefault())

            ' Saved categories are the visible rows whose ID is above zero.
            Dim cat = form.flpCategoryEdit.Controls.OfType(Of UcCategoryEdit)().First(Function(c) c.Visible AndAlso c.CategoryID > 0)
            Assert.Equal("Postres", cat.LabelCategoryName.Text)
            ' btnSave works in two presses: the first opens the row for editing and the second
            ' saves. The delete below works the same way, with CheckBoxDel checked between the
            ' presses.
            cat.btnSave.PerformClick()
            cat.CategoryName.Text = "Flanes"
            cat.btnSave.PerformClick()
            Assert.Equal("Flanes", server.Rows("SELECT CategoryName FROM Categories").FirstOrDefault())
            Assert.Equal("Flanes", cat.LabelCategoryName.Text)

            cat.btnSave.PerformClick()
            cat.CheckBoxDel.Checked = True
            ' The confirmation is answered before the click that asks for it.
            ConfirmNextDialog()
            cat.btnSave.PerformClick()
            Assert.Null(server.Rows("SELECT CategoryID FROM Categories").FirstOrDefault())
            ' The deleted row is hidden.
            Assert.False(cat.Visible)
            form.Close()
        End Using
    End Sub

    <Fact>
    Public Sub MenuEditorAddsEditsWithAPhotoAndDeletesAProduct()
        Using server As New SqlServerStandIn()
            ' Two categories are made before the start; Bebidas gets ID 2.
            Dim form = Start(server, Sub(s)
                                         s.AddCategories(New ResCategories With {.CategoryName = "Postres", .PrintCookTicket = True, .PrintCookTicket2 = False, .PrintCookTicketII = False, .PrintGroup = 0})
                                         s.AddCategories(New ResCategories With {.CategoryName = "Bebidas", .PrintCookTicket = False, .PrintCookTicket2 = True, .PrintCookTicketII = False, .PrintGroup = 0})
                                     End Sub, Function(f) f.flpMenuEdit.Controls.Count > 1 AndAlso f.flpCategoryEdit.Controls.Count > 2)
            form.btnLeft3.PerformClick()
            ' Category 2 is chosen by running its label's tag through BtnClickII.
            ModuleMain.BtnClickII(form.flpCategoryEdit.Controls.OfType(Of UcCategoryEdit)().First(Function(c) c.CategoryID = 2).LabelCategoryName.Tag.ToString())
            ' Control 1 of the menu list is the add row, and it suggests code 1 for an empty menu.
            Dim add = CType(form.flpMenuEdit.Controls(1), UcMenuEdit)
            Assert.Equal("1", add.Code.Text)
            ' Controls.Find with True searches child controls at every depth.
            add.Controls.Find("ProductName", True).First().Text = "Agua"
            add.UnitPrice.Value = 1.5D
            add.btnAdd.PerformClick()
            ' The product is saved as code 1 in category 2; the price is read separately as a
            ' decimal.
            Assert.Equal("1|Agua|2", server.Rows("SELECT UserCode, ProductName, CategoryID FROM Products").FirstOrDefault())
            Assert.Equal(1.5D, CDec(server.Rows("SELECT UnitPrice FROM Products").FirstOrDefault()))
            ' The saved product shows 保存 alone; it is renamed with a photo picked, then deleted.
            Dim agua = form.flpMenuEdit.Controls.OfType(Of UcMenuEdit)().Single(Function(m) m.Visible AndAlso m.btnSave.Visible AndAlso m.Controls.Find("ProductName", True).First().Text = "Agua")
            Assert.False(agua.btnAdd.Visible)
            Dim photo = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".png")
            Using bmp As New Bitmap(4, 4)
                bmp.Save(photo, Imaging.ImageFormat.Png)
            End Using
            ' This press opens the row for editing. The photo's path is queued next for the file
            ' dialog that the LabelPhoto click opens.
            agua.btnSave.PerformClick()
            OrderJobsProgram.Reply(photo)
            ' A label has no PerformClick, so OnClick is invoked through reflection.
            GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(agua.LabelPhoto, {EventArgs.Empty})
            agua.Controls.Find("ProductName", True).First().Text = "Agua fria"
            agua.btnSave.PerformClick()
            ' Only the renamed product has an image stored.
            Assert.Equal({"Agua fria"}, server.Rows("SELECT ProductName FROM Products WHERE Image IS NOT NULL"))
            agua.btnSave.PerformClick()
            agua.CheckBoxDel.Checked = True
            ConfirmNextDialog()
            agua.btnSave.PerformClick()
            Assert.Empty(server.Rows("SELECT ProductID FROM Products"))
            File.Delete(photo)
            form.Close()
        End Using
    End Sub

    <Fact>
    Public Sub TheStartDownloadsAProductPhotoIntoThePhotoFolder()
        Using server As New SqlServerStandIn()
            ' The photo folder starts without 7.jpg, so when the file appears later it shows that
            ' the start downloaded it.
            Dim photo = Path.Combine(G.AppPhotoPath, "7.jpg")
            Directory.CreateDirectory(G.AppPhotoPath)
            File.Delete(photo)
            Dim bytes As Byte()
            ' A 4x4 JPEG gives real image bytes to store.
            Using bmp As New Bitmap(4, 4), ms As New MemoryStream()
                bmp.Save(ms, Imaging.ImageFormat.Jpeg)
                bytes = ms.ToArray()
            End Using
            Dim form = Start(server, Sub(s)
                                         s.AddProduct(New ResProducts With {.UserCode = "7", .BarCode = "7", .ProductName = "Flan", .UnitPrice = 4.5D, .Tax = 0.1D})
                                         ClassProduct.saveDB(bytes, "1", "x")
                                     End Sub, Function(f) File.Exists(photo))
            form.Close()
            ' The file holds exactly the stored bytes, and Picture holds their hash from
            ' getBytesMd5Hash.
            Assert.Equal(bytes, File.ReadAllBytes(photo))
            Assert.Equal(ClassProduct.getBytesMd5Hash(bytes), server.Rows("SELECT Picture FROM Products").FirstOrDefault())
            File.Delete(photo)
        End Using
    End Sub

    <Fact>
    Public Sub ProductListSavesAPriceEditedInTheGridAndDeletesTheChosenProduct()
        Using server As New SqlServerStandIn()
            Dim form = Start(server, Sub(s)
                                         s.AddProduct(New ResProducts With {.UserCode = "1", .BarCode = "1", .ProductName = "Flan", .UnitPrice = 4.5D, .Tax = 0.1D})
                                         s.AddProduct(New ResProducts With {.UserCode = "2", .BarCode = "2", .ProductName = "Tarta", .UnitPrice = 5D, .Tax = 0.1D})
                                     End Sub, Function(f) True)
            ' The product list needs admin rights; they are taken away again at the end for the
            ' other tests.
            G.isAdmin = True
            form.btnLeft7.PerformClick()
            form.btnMenuList.PerformClick()
            Dim list = MyProject.Forms.FormMenuList
            Dim grid = list.DgvProducts
            ' The listed products only: no new-row line (products are added on the 菜单 page).
            Assert.Equal(2, grid.Rows.Count)
            ' The price column is found by its bound property, not by its position.
            Dim price = grid.Columns.Cast(Of DataGridViewColumn)().First(Function(c) c.DataPropertyName = "UnitPrice").Index
            grid.CurrentCell = grid.Rows(0).Cells(price)
            ' BeginEdit returns True only if the cell entered edit mode; EndEdit then commits the
            ' text to the bound row.
            Assert.True(grid.BeginEdit(True))
            grid.EditingControl.Text = "5.25"
            grid.EndEdit()
            list.btn保存.PerformClick()
            ' Prices come back with trailing zeros. After both trims, 5.2500 becomes 5.25, and
            ' 5.0000 becomes 5. and then 5.
            Assert.Equal({"Flan|5.25", "Tarta|5"}, server.Rows("SELECT ProductName, UnitPrice FROM Products ORDER BY UserCode").Select(Function(r) r.TrimEnd("0"c).TrimEnd("."c)))
            ' 删除 deletes the product of the current row, in the database and in the grid.
            grid.CurrentCell = grid.Rows(1).Cells(price)
            ' Yes is queued for the message box that 删除 shows, which is matched by its type name.
            OrderJobsProgram.Answer(Of Form)(Sub(f) f.DialogResult = DialogResult.Yes, Function(f) f.GetType().Name = "MessageBoxForm")
            list.btn删除.PerformClick()
            Assert.Equal({"Flan"}, server.Rows("SELECT ProductName FROM Products"))
            ' The grid drops the row as well; its bound items are ResProducts.
            Assert.Equal({"Flan"}, grid.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CType(r.DataBoundItem, ResProducts).ProductName))
            list.Close()
            G.isAdmin = False
            form.Close()
        End Using
    End Sub

    <Fact>
    Public Sub TableEditorAddsEditsAndDeletesATableAndAGroup()
        Using server As New SqlServerStandIn()
            ' The form is ready once the add row named CustomerEditAdd and more than one group are
            ' listed.
            Dim form = Start(server, Nothing, Function(f) f.flpClients.Controls.OfType(Of UcCustomerEdit)().Any(Function(c) c.Name = "CustomerEditAdd") AndAlso f.flpCusGroup.Controls.Count > 1)
            form.btnLeft5.PerformClick()
            ' The add row is found by its name and looked up again after each add.
            Dim add = form.flpClients.Controls.OfType(Of UcCustomerEdit)().First(Function(c) c.Name = "CustomerEditAdd")
            add.CustomerIDTb.Text = "T20"
            add.CompanyNameTb.Text = "Terraza 20"
            add.btnAdd.PerformClick()
            ' New tables go into group 1.
            Assert.Equal("T20|Terraza 20|1", server.Rows("SELECT CustomerID, CompanyName, CusGroup FROM Customers").FirstOrDefault())
            ' A second table under the same number is refused with the database's message; the first stays as it was.
            Dim refused = False
            ' Any message that is shown marks the refusal.
            OrderJobsProgram.ReadMessage(Sub(m) refused = True)
            add = form.flpClients.Controls.OfType(Of UcCustomerEdit)().First(Function(c) c.Name = "CustomerEditAdd")
            add.CustomerIDTb.Text = "T20"
            add.CompanyNameTb.Text = "Terraza bis"
            add.btnAdd.PerformClick()
            Assert.True(refused)
            Assert.Equal({"T20|Terraza 20"}, server.Rows("SELECT CustomerID, CompanyName FROM Customers"))
            ' The saved table shows 保存 alone; it is renamed, then deleted.
            Dim table = form.flpClients.Controls.OfType(Of UcCustomerEdit)().First(Function(c) c.Visible AndAlso c.Name <> "CustomerEditAdd" AndAlso c.EditCustomerID = "T20")
            Assert.False(table.btnAdd.Visible)
            table.btnSave.PerformClick()
            table.CompanyNameTb.Text = "Terraza veinte"
            table.btnSave.PerformClick()
            ' One table is left, so Scalar reads its name.
            Assert.Equal("Terraza veinte", server.Scalar("SELECT CompanyName FROM Customers"))
            table.btnSave.PerformClick()
            table.CheckBoxDel.Checked = True
            ConfirmNextDialog()
            table.btnSave.PerformClick()
            Assert.Null(server.Rows("SELECT CustomerID FROM Customers").FirstOrDefault())
            ' After a gap in the numbers the add row suggests a number no table holds, and that table is added.
            add = form.flpClients.Controls.OfType(Of UcCustomerEdit)().First(Function(c) c.Name = "CustomerEditAdd")
            ' Table 2 is added to a list that is now empty.
            add.CustomerIDTb.Text = "2"
            add.CompanyNameTb.Text = "Barra"
            add.btnAdd.PerformClick()
            Dim message = ""
            OrderJobsProgram.ReadMessage(Sub(m) message = m)
            add = form.flpClients.Controls.OfType(Of UcCustomerEdit)().First(Function(c) c.Name = "CustomerEditAdd")
            ' Only the name is typed. With table 2 taken, the suggested number is 3, it is used,
            ' and no message may appear.
            add.CompanyNameTb.Text = "Terraza"
            add.btnAdd.PerformClick()
            Assert.Equal("", message)
            Assert.Equal({"2|Barra", "3|Terraza"}, server.Rows("SELECT CustomerID, CompanyName FROM Customers ORDER BY CustomerID"))

            ' The last group control is the add row for groups.
            Dim group = form.flpCusGroup.Controls.OfType(Of UcCusGroupName)().Last()
            group.CusGroupName.Text = "Terraza"
            group.btnAdd.PerformClick()
            Assert.NotNull(server.Rows("SELECT CusGroupID FROM CusGroupName WHERE CusGroupname = 'Terraza'").FirstOrDefault())
            ' The new group's row keeps its buttons within the width of its panel; the group is renamed, then deleted.
            group = form.flpCusGroup.Controls.OfType(Of UcCusGroupName)().Single(Function(g) g.LabelCusGroupName.Text = "Terraza")
            ' Every child's right edge must lie within the row's client width.
            Assert.All(group.Controls.Cast(Of Control)(), Sub(c) Assert.InRange(c.Right, 0, group.ClientSize.Width))
            group.btnSave.PerformClick()
            group.CusGroupName.Text = "Patio"
            group.btnSave.PerformClick()
            ' The rename leaves Patio and no Terraza group.
            Assert.Equal({"Patio"}, server.Rows("SELECT CusGroupname FROM CusGroupName WHERE CusGroupname IN ('Terraza', 'Patio')"))
            group.btnSave.PerformClick()
            group.CheckBoxDel.Checked = True
            ConfirmNextDialog()
            group.btnSave.PerformClick()
            Assert.Empty(server.Rows("SELECT CusGroupID FROM CusGroupName WHERE CusGroupname = 'Patio'"))
            form.Close()
        End Using
    End Sub

    <Fact>
    Public Sub UsersButtonOpensTheUserListWithPasswordsMasked()
        Using server As New SqlServerStandIn()
            ' The user maria, with password 1234, is made before the start.
            Dim form = Start(server, Sub(s) s.AddUser(New ConfigLite With {.Username = "maria", .UserPW = "1234"}), Function(f) True)
            form.btnLeft7.PerformClick()
            form.btnUsers.PerformClick()
            Dim users = MyProject.Forms.FormUsers
            Assert.True(users.Visible)
            ' The user list is the only grid in TlpMain.
            Dim grid = users.TlpMain.Controls.OfType(Of DataGridView)().Single()
            Dim maria = grid.Rows.Cast(Of DataGridViewRow)().Single(Function(r) CType(r.DataBoundItem, ConfigNameRes).UserID = "maria")
            Dim password = maria.Cells(grid.Columns.Cast(Of DataGridViewColumn)().First(Function(c) c.DataPropertyName = "UserPW").Index)
            ' The stored 1234 shows as ****.
            Assert.Equal("****", password.Value)
            ' A masked password is left as stored when another cell is edited; a typed one is saved.
            Dim name = maria.Cells(grid.Columns.Cast(Of DataGridViewColumn)().First(Function(c) c.DataPropertyName = "UserID").Index)
            Dim saved As New List(Of String)
            ' The name is edited first, then the password, and the Config row is read after each
            ' edit.
            For Each edit In {(name, "mari"), (password, "5678")}
                grid.CurrentCell = edit.Item1
                grid.BeginEdit(True)
                grid.EditingControl.Text = edit.Item2
                grid.EndEdit()
                saved.Add(server.Rows("SELECT UserID, UserPW FROM Config").FirstOrDefault())
            Next
            ' After the name edit, 1234 stays even though the cell shows ****; after the password
            ' edit, 5678 is stored.
            Assert.Equal({"mari|1234", "mari|5678"}, saved)
            users.Close()
            form.Close()
        End Using
    End Sub
End Class
