' A user control that shows one customer record and lets the user view, edit, delete or add it
' through Rservice. SetItem fills the fields and the shared item, AddItem switches to add mode
' with a suggested ID and the group list, and InitItem and HideItem clear the fields. btnSave
' works as a toggle: one click unlocks the fields and loads the groups, the next click either
' deletes the record after a confirm dialog or writes the fields back through EditCustomer. After
' a successful save or add, G.flagForceRefreshProducts is set to True.
Imports DORVOLIO.Models.Restaurant
Imports Newtonsoft.Json
Imports DORVOLIO.Restaurant

Public Class UcCustomerEdit

  ''' <summary>
  ''' False means the fields are locked and the next btnSave click unlocks them; True means the next
  ''' click saves or deletes.
  ''' </summary>
  Public isEditing As Boolean
  ''' <summary>
  ''' InitItem and HideItem set this to an empty string, and btnSave returns at once while it is
  ''' empty.
  ''' </summary>
  Public EditCustomerID As String
  ''' <summary>
  ''' Stays Nothing until a record or group is chosen; while it is Nothing the edit path selects the
  ''' first group.
  ''' </summary>
  Public CusGroupID As Integer?
  Private service As New DORVOLIO.Restaurant.Rservice
  ''' <summary>
  ''' SetItem stores the caller's record here; btnSave and btnAdd fill its fields and hand it to the
  ''' service.
  ''' </summary>
  Public item As New ResCustomersLite

  Public Sub New()
    MyBase.New()
    InitializeComponent()
    ' btnAdd also has btnAdd_Click attached through Handles, so both handlers run on a click.
    AddHandler btnAdd.Click, AddressOf ModuleMain.BtnClick
  End Sub

  Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
    Try
      ' Empty fields fall back to the ID, so customer "42" with a blank name and phone is saved
      ' with both set to "42".
      If EditCustomerID.Length = 0 Then Return
      If CustomerIDTb.Text.Length = 0 Then CustomerIDTb.Text = EditCustomerID
      If CompanyNameTb.Text.Length = 0 Then CompanyNameTb.Text = CustomerIDTb.Text
      If Phone.Text.Length = 0 Then Phone.Text = CustomerIDTb.Text

      If isEditing = True Then
        ' The box is cleared and hidden before the dialog, so it is reset whatever the answer. The
        ' Return skips the relock below, so isEditing stays True.
        If CheckBoxDel.Checked = True Then
          CheckBoxDel.Checked = False
          CheckBoxDel.Visible = False

          Dialog1.LabelInfo.Text = "确认删除项目？¿Confirmar la eliminación de elementos? "
          If Dialog1.ShowDialog() = DialogResult.OK Then
            service.DeleteCustomer(EditCustomerID)
            BtnClickII("CustomerDel:")
          End If
          Dialog1.Dispose()

          Return
        End If
        ' When the selected value is an Integer, its hash code equals the value, so group 3 gives
        ' 3.
        CusGroupID = CategoryID.SelectedValue.GetHashCode()
        item.CustomerID = EditCustomerID
        item.CompanyName = CompanyNameTb.Text
        item.City = CityTb.Text
        item.PostalCode = PostalCode.Text
        item.Phone = Phone.Text
        item.Address = AddressTb.Text
        item.Region = RegionTb.Text
        item.CusGroup = CusGroupID
        item.TaxNumber = TextBoxCif.Text
        item.Color = ColorTranslator.ToHtml(lbColor.BackColor)
        service.EditCustomer(item)

        ' Relocks the fields; the block after the If copies CompanyNameTb.ReadOnly to the other
        ' fields.
        isEditing = False
        btnSave.BackColor = Color.DarkGray
        CustomerIDTb.ReadOnly = True
        CompanyNameTb.ReadOnly = True
      Else
        isEditing = True
        btnSave.BackColor = Color.OrangeRed
        CustomerIDTb.ReadOnly = True
        CompanyNameTb.ReadOnly = False
        ' If loading the groups fails, the error is ignored and the combo keeps its old list,
        ' though it still becomes enabled.
        Try
          Dim ds = service.GetCusGroup
          CategoryID.DataSource = ds
          CategoryID.DisplayMember = "CusGroupname"
          CategoryID.ValueMember = "CusGroupID"
          If CusGroupID Is Nothing Then
            CategoryID.SelectedIndex = 0
          Else
            CategoryID.SelectedValue = CusGroupID
          End If

        Catch ex As Exception

        End Try

      End If

      ' CompanyNameTb.ReadOnly acts as the master flag, and the delete box and group combo are
      ' available only while the fields are editable.
      AddressTb.ReadOnly = CompanyNameTb.ReadOnly
      RegionTb.ReadOnly = CompanyNameTb.ReadOnly
      CityTb.ReadOnly = CompanyNameTb.ReadOnly
      PostalCode.ReadOnly = CompanyNameTb.ReadOnly
      Phone.ReadOnly = CompanyNameTb.ReadOnly
      CheckBoxDel.Visible = Not CompanyNameTb.ReadOnly
      CategoryID.Enabled = Not CompanyNameTb.ReadOnly
      TextBoxCif.ReadOnly = CompanyNameTb.ReadOnly
      G.flagForceRefreshProducts = True

    Catch ex As Exception
      MsgBox(ex.Message)
    End Try
  End Sub

  Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
    Try
      If CustomerIDTb.Text.Length = 0 Then Return
      If CompanyNameTb.Text.Length = 0 Then CompanyNameTb.Text = CustomerIDTb.Text
      If Phone.Text.Length = 0 Then Phone.Text = CustomerIDTb.Text

      CusGroupID = CategoryID.SelectedValue.GetHashCode()

      EditCustomerID = CustomerIDTb.Text
      item.CustomerID = EditCustomerID
      ' A new customer's username and password are both set to its ID.
      item.username = EditCustomerID
      item.password = EditCustomerID
      item.CompanyName = CompanyNameTb.Text
      item.City = CityTb.Text
      item.PostalCode = PostalCode.Text
      item.Phone = Phone.Text
      item.Address = AddressTb.Text
      item.Region = RegionTb.Text
      item.CusGroup = CusGroupID
      item.TaxNumber = TextBoxCif.Text
      item.Color = ColorTranslator.ToHtml(lbColor.BackColor)
      service.AddCustomer(item)

      BtnClickII("CustomerAdd:")
      G.flagForceRefreshProducts = True


    Catch ex As Exception
      MsgBox(ex.Message)
    End Try
  End Sub


  Private Sub lbColor_MouseClick(sender As Object, e As MouseEventArgs) Handles lbColor.MouseClick
    ColorDialog1.Color = lbColor.BackColor
    ' On Cancel the label keeps its old colour.
    If ColorDialog1.ShowDialog = DialogResult.Cancel Then
    Else
      Me.lbColor.BackColor = ColorDialog1.Color
    End If
  End Sub

  Private Sub Me_Load(sender As Object, e As EventArgs) Handles MyBase.Load
    ForeachPanelControls(Me)
  End Sub

  Sub InitItem(ByVal id As Integer)
    Me.SuspendLayout()
    ' The id suffix gives each instance a distinct control name.
    Me.Name = "UcCustomerEdit" & id
    EditCustomerID = ""
    CustomerIDTb.Text = ""
    CompanyNameTb.Text = ""
    CityTb.Text = ""
    AddressTb.Text = ""
    RegionTb.Text = ""
    PostalCode.Text = ""
    Phone.Text = ""
    CheckBoxDel.Checked = False
    CheckBoxDel.Visible = False
    Me.ResumeLayout()
  End Sub


  Sub AddItem(ds As List(Of CusGroupName))
    Me.SuspendLayout()
    Me.Name = "CustomerEditAdd"
    CustomerIDTb.ReadOnly = False
    CompanyNameTb.ReadOnly = False

    CompanyNameTb.ReadOnly = CompanyNameTb.ReadOnly
    ' CompanyNameTb was just made editable, so every field copied from it becomes editable too.
    AddressTb.ReadOnly = CompanyNameTb.ReadOnly
    RegionTb.ReadOnly = CompanyNameTb.ReadOnly
    CityTb.ReadOnly = CompanyNameTb.ReadOnly
    PostalCode.ReadOnly = CompanyNameTb.ReadOnly
    Phone.ReadOnly = CompanyNameTb.ReadOnly
    TextBoxCif.ReadOnly = CompanyNameTb.ReadOnly

    btnAdd.Visible = True
    btnSelect.Visible = False
    btnSave.Visible = False

    CheckBoxDel.Checked = False
    CheckBoxDel.Visible = False

    ' The suggested ID starts at the count plus one, so 41 customers give "42", and moves up past
    ' any ID already in use. The box stays editable.
    Dim suggestedID = (service.GetCustomersCount(Nothing) + 1L).ToString
    While Startup.fsql.Select(Of ResCustomersLite)().Where(Function(a) a.CustomerID = suggestedID).Count() > 0
      suggestedID = (CLng(suggestedID) + 1L).ToString
    End While
    CustomerIDTb.Text = suggestedID
    CompanyNameTb.Text = ""
    AddressTb.Text = ""
    RegionTb.Text = ""
    CityTb.Text = ""
    PostalCode.Text = ""
    Phone.Text = ""
    TextBoxCif.Text = ""
    btnAdd.Tag = "CustomerAdd:Add"
    CategoryID.Enabled = True

    Try
      ' When the caller passes no list, the groups are fetched from the service.
      If ds Is Nothing Then
        ds = service.GetCusGroup()
      End If

      CategoryID.DataSource = ds
      CheckBoxDel.Checked = False
      CheckBoxDel.Visible = False
      CategoryID.DisplayMember = "CusGroupname"
      CategoryID.ValueMember = "CusGroupID"
      ' A group is preselected only when one is set and numeric; otherwise the combo keeps its
      ' default selection.
      If CusGroupID IsNot Nothing Then
        If Rservice.IsNumeric(CusGroupID) Then
          CategoryID.SelectedValue = CusGroupID
        End If
      End If
    Catch ex As Exception

    End Try
    Me.ResumeLayout()
  End Sub

  Sub HideItem()
    Me.SuspendLayout()
    ' Clearing the tags leaves the hidden control with no select command attached.
    btnSelect.Tag = Nothing
    Me.Tag = Nothing
    Me.Visible = False

    EditCustomerID = ""
    CustomerIDTb.Text = ""
    CompanyNameTb.Text = ""
    CityTb.Text = ""
    AddressTb.Text = ""
    RegionTb.Text = ""
    PostalCode.Text = ""
    Phone.Text = ""
    TextBoxCif.Text = ""
    Me.ResumeLayout()
  End Sub

  Sub SetItem(ByVal item As ResCustomersLite)
    Me.SuspendLayout()
    Me.item = item
    EditCustomerID = item.CustomerID
    CustomerIDTb.Text = item.CustomerID
    CompanyNameTb.Text = item.CompanyName
    CityTb.Text = item.City
    AddressTb.Text = item.Address
    RegionTb.Text = item.Region
    PostalCode.Text = item.PostalCode
    Phone.Text = item.Phone
    CheckBoxDel.Checked = False
    CheckBoxDel.Visible = False
    CusGroupID = item.CusGroup
    ' The group is shown by its name text, because the combo may not have a bound list at this
    ' point.
    CategoryID.Text = item.CusGroupname
    TextBoxCif.Text = item.TaxNumber

    btnSelect.Tag = "CustomerSelect" & item.CustomerID
    ' A missing or empty colour shows as white; otherwise the HTML colour string written by
    ' ColorTranslator.ToHtml is parsed back.
    If (item.Color Is Nothing OrElse item.Color = "") Then
      lbColor.BackColor = Color.White
    Else
      lbColor.BackColor = ColorTranslator.FromHtml(item.Color)
    End If
    Me.ResumeLayout()
  End Sub

End Class
