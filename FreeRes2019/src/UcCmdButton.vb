''' <summary>
''' A flat white Arial 9 button, 79 by 73, styled in InitializeComponent.
''' </summary>
Public Class UcCmdButton
    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub

End Class
