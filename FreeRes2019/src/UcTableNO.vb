''' <summary>
''' Declares a public class without fields or methods, offering only what Object itself provides.
''' </summary>
Public Class UcTableNO

End Class
