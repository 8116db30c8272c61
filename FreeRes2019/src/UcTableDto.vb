''' <summary>
''' Defines an empty public class; any state or behavior comes solely from Object's inherited
''' members.
''' </summary>
Public Class UcTableDto

End Class
