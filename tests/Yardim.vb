Imports System.Data.SqlClient
Imports System.IO

''' <summary>Test helpers: the databases on the SQL Server stand-in, the main window as the user
''' fills it, and the answers to the program's dialogs.</summary>
Public Module Yardim
    Public ReadOnly Sunucu As String = If(Environment.GetEnvironmentVariable("SQLSERVER_HOST"), "127.0.0.1")
    Public Const Kullanici = "sa"
    Public ReadOnly Sifre As String = If(Environment.GetEnvironmentVariable("SQLSERVER_PASSWORD"), "Calla.2026")
    ''' <summary>The texts of the message dialogs shown so far.</summary>
    Public ReadOnly Mesajlar As New List(Of String)
    ''' <summary>Answers for the next questions; OK when empty.</summary>
    Public ReadOnly Yanitlar As New Queue(Of DialogResult)
    ''' <summary>The price-type row picked in FrmListStkFiyatTip.</summary>
    Public FiyatSatiri As Integer
    Private Zamanlayici As Timer

    Public Function Baglanti(db As String) As SqlConnection
        Return New SqlConnection($"Data Source={Sunucu};Initial Catalog={db};User ID={Kullanici};Password={Sifre}")
    End Function

    Public Function Sorgu(db As String, sql As String) As DataTable
        Dim dt As New DataTable
        Using c = Baglanti(db), sda As New SqlDataAdapter(sql, c)
            sda.Fill(dt)
        End Using
        Return dt
    End Function

    Public Sub Calistir(db As String, sql As String)
        Using c = Baglanti(db), cmd As New SqlCommand(sql, c)
            c.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Function Dosya(ParamArray yol As String()) As String
        Return File.ReadAllText(Path.Combine({AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", ".."}.Concat(yol).ToArray()))
    End Function

    ''' <summary>Fresh source (kaynak), target (hedef) and master databases from the shipped schema
    ''' and the test data; the dialogs' record is emptied.</summary>
    Public Sub Hazirla()
        If Zamanlayici Is Nothing Then
            For Each komut In {"DROP DATABASE IF EXISTS kaynak", "DROP DATABASE IF EXISTS hedef", "CREATE DATABASE kaynak", "CREATE DATABASE hedef"}
                Calistir("master", komut)
            Next
        End If
        Yeniden("master", Dosya("ObredexCommon", "Sema", "master.sql") & Dosya("tests", "data", "master.sql"))
        Yeniden("kaynak", Dosya("tests", "data", "kaynak.sql"))
        Yeniden("hedef", Dosya("ObredexCommon", "Sema", "sirket.sql") & Dosya("tests", "data", "hedef.sql"))
        Mesajlar.Clear()
        Yanitlar.Clear()
        For Each f In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        If Zamanlayici Is Nothing Then
            Zamanlayici = New Timer With {.Interval = 50}
            AddHandler Zamanlayici.Tick, AddressOf DialoglariYanitla
            Zamanlayici.Start()
        End If
    End Sub

    ''' <summary>Runs the script after dropping the tables that it creates.</summary>
    Private Sub Yeniden(db As String, betik As String)
        Dim tablolar = Text.RegularExpressions.Regex.Matches(betik, "CREATE TABLE (\w+)").Cast(Of Text.RegularExpressions.Match)()
        Calistir(db, String.Concat(tablolar.Select(Function(m) "DROP TABLE IF EXISTS " & m.Groups(1).Value & ";")) & betik)
    End Sub

    ''' <summary>Answers the open dialogs as the user would: records a message and presses its
    ''' button; picks FiyatSatiri in the price-type list and confirms.</summary>
    Private Sub DialoglariYanitla(sender As Object, e As EventArgs)
        For Each f In Application.OpenForms.Cast(Of Form)().Where(Function(x) x.Visible).ToList()
            If f.Name = "FrmMesaj" Then
                Mesajlar.Add(f.Controls("lbMesaj").Text)
                f.DialogResult = If(Yanitlar.Count > 0, Yanitlar.Dequeue(), DialogResult.OK)
            ElseIf f.Name = "FrmListStkFiyatTip" Then
                Dim grid = f.Controls.OfType(Of DataGridView)().Single()
                If grid.Rows.Count > FiyatSatiri Then grid.CurrentCell = grid.Rows(FiyatSatiri).Cells(0)
                f.AcceptButton.PerformClick()
            End If
        Next
    End Sub

    ''' <summary>The main window, shown, with the six credential fields typed in.</summary>
    Public Function Pencere() As AktarimUI
        Dim ui As New AktarimUI
        ui.Show()
        For Each t In {ui.txtKaynakServer, ui.txtHedefServer}
            t.Text = Sunucu
        Next
        For Each t In {ui.txtKaynakKadi, ui.txtHedefKadi}
            t.Text = Kullanici
        Next
        For Each t In {ui.txtKaynakSifre, ui.txtHedefSifre}
            t.Text = Sifre
        Next
        Application.DoEvents()
        Return ui
    End Function

    ''' <summary>The window connected to both sides, with kaynak, hedef and master chosen.</summary>
    Public Function BagliPencere() As AktarimUI
        Dim ui = Pencere()
        ui.SimpleButton5.PerformClick()
        ui.SimpleButton6.PerformClick()
        ui.txtKaynakVtAdi.Text = "kaynak"
        For Each c In {ui.txtHedefStokVtAdi, ui.txtHedefCariVtAdi, ui.txtHedefReceteVtAdi}
            c.Text = "hedef"
        Next
        ui.txtHedefMasterDb.Text = "master"
        Mesajlar.Clear()
        Return ui
    End Function

    ''' <summary>Ticks the grid rows whose field has one of the values.</summary>
    Public Sub Isaretle(uc As UserControl1, alan As String, ParamArray degerler As String())
        For i = 0 To uc.GridView1.DataRowCount - 1
            If degerler.Contains(uc.GridView1.GetRowCellValue(i, alan).ToString()) Then uc.GridControl1.Rows(i).Cells("CheckboxSelector").Value = True
        Next
    End Sub

    ''' <summary>The progress window left open by a transfer.</summary>
    Public Function Ilerleme() As FrmAktarimBilgiGoster
        Return Application.OpenForms.OfType(Of FrmAktarimBilgiGoster)().Last()
    End Function

    Public Function Satirlar(liste As ListBox) As List(Of String)
        Return liste.Items.Cast(Of Object)().Select(Function(x) x.ToString()).ToList()
    End Function
End Module
