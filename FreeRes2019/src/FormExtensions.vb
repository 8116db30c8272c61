' Computes a form's display scale factor from the horizontal DPI of its graphics surface.
Imports System.Drawing
Imports System.Windows.Forms

Public Class FormExtensions
    Public Shared Function GetDisplayScaleFactor(f As Form) As Single
        Using g As Graphics = f.CreateGraphics()
            Dim x As Single = g.DpiX
            ' For example, 144 DPI gives 1.5.
            Return x / 96
        End Using
    End Function
End Class
