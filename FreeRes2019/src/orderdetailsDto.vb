''' <summary>
''' Carries an action name and a subtotal amount as a simple data object.
''' </summary>
Public Class orderdetailsDto
    Public Property Action As String
    Public Property Subtotal As Double
End Class
