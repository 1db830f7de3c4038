''' <summary>
''' A message with an OK button that closes it.
''' </summary>
Public Class CustomMsgBox

    Public Sub New(message As String)
        InitializeComponent()
        Label1.Text = message
    End Sub

End Class
