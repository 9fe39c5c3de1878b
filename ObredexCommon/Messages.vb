Namespace Obredex.Editors
    ''' <summary>The program's message boxes: one dialog (FrmMesaj) with the text and its buttons.</summary>
    Public Class Messages
        ''' <summary>Shows the error's message.</summary>
        Public Sub Hata(ex As Exception)
            Goster(ex.Message, "Hata", MessageBoxButtons.OK)
        End Sub

        ''' <summary>Shows a message, titled as a warning where uyari is True.</summary>
        Public Sub Mesaj(metin As String, uyari As Boolean)
            Goster(metin, If(uyari, "Uyarı", "Bilgi"), MessageBoxButtons.OK)
        End Sub

        ''' <summary>Asks with OK and Cancel; returns DialogResult.OK on OK.</summary>
        Public Function Sor(metin As String, uyari As Boolean) As DialogResult
            Return Goster(metin, If(uyari, "Uyarı", "Soru"), MessageBoxButtons.OKCancel)
        End Function

        ''' <summary>
        ''' Builds a new fixed dialog on each call and returns what ShowDialog gives back. The
        ''' buttons close it only through their DialogResult values and have no click handlers, so
        ''' Sor sees OK or Cancel, and Hata and Mesaj ignore the result.
        ''' </summary>
        Private Function Goster(metin As String, baslik As String, dugmeler As MessageBoxButtons) As DialogResult
            Using frm As New DevExpress.XtraEditors.XtraForm With {.Name = "FrmMesaj", .Text = baslik, .StartPosition = FormStartPosition.CenterScreen,
                    .ClientSize = New Size(360, 120), .FormBorderStyle = FormBorderStyle.FixedDialog, .MaximizeBox = False, .MinimizeBox = False}
                Dim panel As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 34}
                ' A right-to-left flow puts the first-added control at the right edge. With
                ' OKCancel, İptal sits rightmost and Tamam to its left; with OK, only Tamam is
                ' added.
                If dugmeler = MessageBoxButtons.OKCancel Then panel.Controls.Add(New Button With {.Text = "İptal", .DialogResult = DialogResult.Cancel})
                Dim tamam As New Button With {.Text = "Tamam", .DialogResult = DialogResult.OK}
                panel.Controls.Add(tamam)
                frm.Controls.Add(New Label With {.Name = "lbMesaj", .Text = metin, .Dock = DockStyle.Fill, .Padding = New Padding(10), .TextAlign = ContentAlignment.MiddleLeft})
                ' Added after the label, the bottom panel is docked first and keeps its 34-pixel
                ' strip, while the Fill label takes the area above it.
                frm.Controls.Add(panel)
                ' Enter presses Tamam. No CancelButton is set, so Escape does nothing, though
                ' closing the window from its title bar returns Cancel.
                frm.AcceptButton = tamam
                Return frm.ShowDialog()
            End Using
        End Function
    End Class
End Namespace
