''' <summary>
''' User control type for a report toolbar, with no members declared here.
''' </summary>
Public Class UcReportToolBar

End Class
