Public Class UcBG

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Dim bgColor As Color = Color.FromArgb(127, Color.Black)
        ' Alpha 127 of 255 makes the black overlay about half opaque.
        MyBase.BackColor = bgColor

    End Sub
End Class
