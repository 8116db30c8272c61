''' <summary>
''' The button row of the TicketBAI report (FormRepostTicketBai.Flp1): a FlowLayoutPanel.
''' </summary>
Public Class FlpX
    Inherits FlowLayoutPanel
End Class
