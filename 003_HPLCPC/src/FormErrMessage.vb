''' <summary>
''' Simple message window whose only handler closes it on Button1.
''' </summary>
Public Class FormErrMessage
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Me.Close()
    End Sub
End Class
