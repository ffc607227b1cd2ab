''' <summary>
''' frmPlot1 creates one of these for its programming buttons; nothing uses it yet.
''' </summary>
Public Class clsPRO
End Class
