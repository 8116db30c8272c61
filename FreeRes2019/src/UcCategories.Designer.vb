<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UcCategories
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        CategoryName = New Label()
        Quantity = New Label()
        SuspendLayout()
        ' 
        ' CategoryName
        ' 
        CategoryName.Dock = DockStyle.Fill
        CategoryName.Font = New Font("Arial", 10.5F, FontStyle.Regular, GraphicsUnit.Point, CByte(134))
        CategoryName.Location = New Point(0, 0)
        CategoryName.Name = "CategoryName"
        CategoryName.Padding = New Padding(1)
        CategoryName.Size = New Size(98, 35)
        CategoryName.TabIndex = 3
        CategoryName.Text = "番茄炒蛋"
        CategoryName.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Quantity
        ' 
        Quantity.Anchor = AnchorStyles.Right Or AnchorStyles.Top
        Quantity.BackColor = Color.OrangeRed
        Quantity.Font = New Font("Arial", 9F, FontStyle.Bold, GraphicsUnit.Point, CByte(134))
        Quantity.ForeColor = Color.White
        Quantity.Location = New Point(68, 5)
        Quantity.Name = "Quantity"
        Quantity.Padding = New Padding(0, 3, 0, 3)
        Quantity.Size = New Size(26, 25)
        Quantity.TabIndex = 5
        Quantity.Text = "0"
        Quantity.TextAlign = ContentAlignment.MiddleCenter
        Quantity.Visible = False
        ' 
        ' UcCategories
        ' 
        AutoScaleDimensions = New SizeF(6F, 12F)
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.White
        BorderStyle = BorderStyle.FixedSingle
        Controls.Add(Quantity)
        Controls.Add(CategoryName)
        Name = "UcCategories"
        Size = New Size(98, 35)
        ResumeLayout(False)
    End Sub

    Friend WithEvents CategoryName As Label
    Friend WithEvents Quantity As Label
End Class
