''' <summary>
''' Declares a public class with no members, so instances carry only behavior inherited from Object.
''' </summary>
Public Class UcStatus

End Class
