Imports ObredexCommon

''' <summary>Lists the price types (number and name) of the database that Islemler.Command's
''' connection points at. The user picks one and confirms with OK; Result(0) is the pick.</summary>
Public Class FrmListStkFiyatTip
    Inherits DevExpress.XtraEditors.XtraForm
    ''' <summary>
    ''' ReadOnly, MultiSelect and FullRowSelect are DataGridView settings, so the user picks one
    ''' whole row, which btnTamam_Click reads through CurrentRow.
    ''' </summary>
    Friend WithEvents GridControl1 As New DevExpress.XtraGrid.GridControl With {.Dock = DockStyle.Fill, .ReadOnly = True, .MultiSelect = False,
        .SelectionMode = DataGridViewSelectionMode.FullRowSelect}
    Friend WithEvents btnTamam As New DevExpress.XtraEditors.SimpleButton With {.Text = "Tamam", .DialogResult = DialogResult.OK}
    Friend WithEvents btnIptal As New DevExpress.XtraEditors.SimpleButton With {.Text = "İptal", .DialogResult = DialogResult.Cancel}
    Private ReadOnly Msg As New Obredex.Editors.Messages

    Public ReadOnly Property Result As New List(Of StkFiyatTip)

    Public Sub New()
        Text = "Fiyat Tipleri"
        Name = "FrmListStkFiyatTip"
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(360, 300)
        Dim panel As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .FlowDirection = FlowDirection.RightToLeft, .Height = 34}
        ' The right-to-left flow puts the first-added İptal at the right edge and Tamam to its
        ' left.
        panel.Controls.AddRange({btnIptal, btnTamam})
        Controls.Add(GridControl1)
        Controls.Add(panel)
        AcceptButton = btnTamam
        CancelButton = btnIptal
    End Sub

    Private Sub FrmListStkFiyatTip_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            ' The connection is opened only if it was closed, and closed again only in that case,
            ' so a connection the caller already holds open stays open.
            Dim conn = Islemler.Command.Connection
            Dim acik = conn.State = ConnectionState.Open
            If Not acik Then conn.Open()
            ' Islemler.Command is shared, so any parameters and text left from an earlier query on
            ' it are cleared and replaced here.
            Islemler.Command.Parameters.Clear()
            Islemler.Command.CommandText = "SELECT STKFIYTIPNO AS FiyNo, STKFIYTIPADI AS FiyAdi FROM STKFIYTIP ORDER BY STKFIYTIPNO"
            Dim dt As New DataTable
            Using sda As New SqlClient.SqlDataAdapter(Islemler.Command)
                sda.Fill(dt)
            End Using
            If Not acik Then conn.Close()
            GridControl1.DataSource = dt
        Catch ex As Exception
            Msg.Hata(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The button sets the form's DialogResult to OK before this handler runs. Setting None when no
    ''' row is current keeps the dialog open, so after OK, Result always holds exactly one price
    ''' type.
    ''' </summary>
    Private Sub btnTamam_Click(sender As Object, e As EventArgs) Handles btnTamam.Click
        Result.Clear()
        If GridControl1.CurrentRow Is Nothing Then
            DialogResult = DialogResult.None
            Return
        End If
        Dim row = DirectCast(GridControl1.CurrentRow.DataBoundItem, DataRowView)
        ' FiyNo and FiyAdi are the column aliases given in the load query.
        Result.Add(New StkFiyatTip With {.FiyNo = CInt(row("FiyNo")), .FiyAdi = row("FiyAdi").ToString()})
    End Sub
End Class

''' <summary>One price type of the target stock database.</summary>
Public Class StkFiyatTip
    Public Property FiyNo As Integer
    Public Property FiyAdi As String
End Class
