''' <summary>The grid that AktarimUI places on each transfer tab.</summary>
Public Class UserControl1
End Class
