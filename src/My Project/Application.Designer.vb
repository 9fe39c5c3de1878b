Namespace My
    Partial Friend Class MyApplication
        ''' <summary>The program starts with the transfer window.</summary>
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.CallaRio.AktarimUI
        End Sub
    End Class
End Namespace
