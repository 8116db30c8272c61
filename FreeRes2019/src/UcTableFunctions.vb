''' <summary>
''' Declares a control class that adds no members or behaviour of its own.
''' </summary>
Public Class UcTableFunctions

End Class
