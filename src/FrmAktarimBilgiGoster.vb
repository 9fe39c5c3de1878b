''' <summary>
''' Form whose only shown behavior is closing itself when lbclose is clicked.
''' </summary>
Public Class FrmAktarimBilgiGoster
    Private Sub lbclose_Click(sender As Object, e As EventArgs) Handles lbclose.Click
        Me.Close()
    End Sub
End Class
