''' <summary>
''' Builds its designed components, then sends its focus loss and gain events to shared ModuleMain
''' handlers.
''' </summary>
Public Class UcMonitor2Done

    Public Sub New()

        InitializeComponent()
        AddHandler LostFocus, AddressOf ModuleMain.BtnLostFocus
        AddHandler GotFocus, AddressOf ModuleMain.BtnGotFocus

    End Sub

End Class
