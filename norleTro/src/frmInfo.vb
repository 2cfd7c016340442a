''' <summary>
''' The large message dialog, for longer texts.
''' </summary>
Public Class frmInfo
    Inherits frmInfoSmall

    Public Sub New(ByVal message As String)
        MyBase.New(message)
        lblMessage.TextAlign = System.Drawing.ContentAlignment.TopLeft
        SetMessageSize(New System.Drawing.Size(400, 220))
    End Sub
End Class
