' Copies stock cards, account records (CARKART) and production recipes from one SQL Server catalog
' into others through a WinForms screen. The connection fields are filled from My.Settings or from
' a passed-in connection, and the buttons load database name lists from sys.databases. Each list
' button fills a checkbox grid from the source catalog. The transfer methods then walk the checked
' rows, build model objects or parameterized inserts, and write them in one transaction per run.
' Grid loads and transfers take Baglan's connection string and replace only InitialCatalog, so
' Baglan must be rebuilt after the source fields change.
Imports ObredexCommon
Imports System.Data.SqlClient
Imports System.Data
Imports System.Windows.Forms
Imports DevExpress.XtraEditors
Imports DevExpress.XtraGrid.Views.Grid
Imports ObredexCommon.Obredex.Data.Eta.Manage
Imports ObredexCommon.Obredex.Data.Eta.Models.ModelStokGrup
Imports ObredexCommon.Obredex.Data.Eta.Models.ModelCariGrup

Public Class AktarimUI
    ''' <summary>
    ''' Holds the connection string template built from the txtKaynak fields. Every grid load, KDV
    ''' load and transfer copies its server and login and swaps only the catalog. This object itself
    ''' is not opened anywhere in this class.
    ''' </summary>
    Dim Baglan As New SqlClient.SqlConnection()
    ''' <summary>
    ''' Shared message helper: Hata reports exceptions, Mesaj shows a notice, and Sor asks for a
    ''' confirmation whose DialogResult the button handlers compare with OK.
    ''' </summary>
    Dim Msg As New Obredex.Editors.Messages

    ''' <summary>
    ''' KDV group rows (KDVKISNO, KDVKISORAN). MasterKDVgrubuCek loads them from the chosen master
    ''' catalog, and KdvKisimGetir searches them during a stock transfer.
    ''' </summary>
    Dim MasterKDVGrubu As New DataTable

#Region "Yeni Yapilanma"


    ''' <summary>
    ''' Builds the form from saved settings: it restores the connection fields, builds Baglan from
    ''' the source fields and fills the target database lists. Any failure here is swallowed, so the
    ''' form still opens with whatever fields were filled.
    ''' </summary>
    Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        'Kaynak Ve Hedef Veritabanı Bilgileri
        KaynakHedefDoldur()
        ' Secili Database Baglantisi 
        Try
            ' The builder quotes each value, so a quote or semicolon stays inside its value.
            Baglan.ConnectionString = New SqlConnectionStringBuilder With {.DataSource = txtKaynakServer.Text, .InitialCatalog = txtKaynakVtAdi.Text, .PersistSecurityInfo = True, .UserID = txtKaynakKadi.Text, .Password = txtKaynakSifre.Text}.ConnectionString
            ' Runs after Baglan is set. It repeats the Baglan assignment at its end and also
            ' writes the current fields back to My.Settings.
            HedefVeritabaniSQLBaglanti()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Builds the form from an existing connection: the same server and login go into both the
    ''' source and the target fields. The target database lists are loaded before the catalog names
    ''' are written into those fields.
    ''' </summary>
    Sub New(ByVal connect As SqlClient.SqlConnection)
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        'Kaynak Veritabanı Bilgileri
        Baglan = connect

        ' Parsing the caller's connection string gives the parts to show. The connection object
        ' itself becomes Baglan, so HedefVeritabaniSQLBaglanti can later overwrite that same
        ' object's ConnectionString.
        Dim connBuilder = New SqlClient.SqlConnectionStringBuilder(connect.ConnectionString)
        txtKaynakServer.Text = connBuilder.DataSource
        txtKaynakKadi.Text = connBuilder.UserID
        txtKaynakSifre.Text = connBuilder.Password
        txtKaynakVtAdi.Text = connBuilder.InitialCatalog
        ' Hedef Veritabanı Bilgileri
        txtHedefServer.Text = connBuilder.DataSource
        txtHedefKadi.Text = connBuilder.UserID
        txtHedefSifre.Text = connBuilder.Password
        ' The master catalog name comes from Islemler rather than from the connection string.
        txtHedefMasterDb.Text = Islemler.MasterName
        ' Loads the database names into the four target lists; the catalog names below are set
        ' after it, once the lists hold items.
        HedefVeritabaniSQLBaglanti()
        ' The stock, account and recipe targets all start on the connection's own catalog.
        txtHedefStokVtAdi.Text = connBuilder.InitialCatalog
        txtHedefCariVtAdi.Text = connBuilder.InitialCatalog
        txtHedefReceteVtAdi.Text = connBuilder.InitialCatalog

    End Sub

    ''' <summary>
    ''' Loads the KDV groups from the master catalog chosen in txtHedefMasterDb into MasterKDVGrubu.
    ''' It returns False on any exception, and that makes StokAktarimUI stop before it opens its
    ''' transaction.
    ''' </summary>
    Private Function MasterKDVgrubuCek() As Boolean
        Try
            '@@@ MasterDatabaseBaglantisi

            Dim MasterConnBuilder = New SqlConnectionStringBuilder(Baglan.ConnectionString)
            ' The connection uses Baglan's server and login with the selected master catalog; the
            ' query below also names that catalog explicitly by its text.
            MasterConnBuilder.InitialCatalog = txtHedefMasterDb.SelectedItem
            Dim MasterConnec = New SqlClient.SqlConnection(MasterConnBuilder.ConnectionString)

            If MasterConnec.State = ConnectionState.Open Then MasterConnec.Close()
            MasterConnec.Open()
            Dim Sqlkomut = New SqlCommand With {.Connection = MasterConnec}
            ' Doubling a closing bracket keeps a name that contains ']' inside one bracket-quoted
            ' identifier, so the three-part name still parses.
            Sqlkomut.CommandText = "SELECT KDVKISNO,KDVKISORAN FROM [" & txtHedefMasterDb.Text.Replace("]", "]]") & "]..KDVKISIM"

            Dim sda = New SqlClient.SqlDataAdapter(Sqlkomut)
            ' Cleared first so that repeated transfers do not stack rows from earlier loads into
            ' the lookup.
            MasterKDVGrubu.Clear()
            sda.Fill(MasterKDVGrubu)
            MasterConnec.Close()
            Return True
        Catch ex As Exception
            ' The caller only sees False; the exception text is not shown.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies the saved connection settings into the text fields. Only the stock target catalog is
    ''' restored here; the account and recipe target catalogs are not kept in settings.
    ''' </summary>
    Private Sub KaynakHedefDoldur()
        Try

            txtKaynakServer.Text = My.Settings.KaynakServer
            txtKaynakKadi.Text = My.Settings.KaynakKadi
            txtKaynakSifre.Text = My.Settings.KaynakSifre
            txtKaynakVtAdi.Text = My.Settings.KaynakVtAdi

            txtHedefServer.Text = My.Settings.HedefServer
            txtHedefKadi.Text = My.Settings.HedefKadi
            txtHedefSifre.Text = My.Settings.HedefSifre
            txtHedefStokVtAdi.Text = My.Settings.HedefVtAdi
            txtHedefMasterDb.Text = My.Settings.HedefMasterDB
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Loads every row of TBLSTSABIT from the source catalog into the first grid, ordered by
    ''' STOK_KODU, and turns on checkbox row selection, which StokAktarimUI reads with
    ''' IsRowSelected. The whole row is kept because the transfer reads columns by name, including
    ''' the price columns named in txtKaynakAlisFiyNo and txtKaynakSatisfiyNo.
    ''' </summary>
    Private Sub KaynakStokGetir()
        Try
            ' Secili Database Baglantisi 
            Dim ConnBuilder = New SqlConnectionStringBuilder(Baglan.ConnectionString)
            ' The catalog comes from the selected list item, not from typed text; the server and
            ' login are Baglan's.
            ConnBuilder.InitialCatalog = txtKaynakVtAdi.SelectedItem
            Dim Connec = New SqlClient.SqlConnection(ConnBuilder.ConnectionString)

            If Connec.State = ConnectionState.Open Then Connec.Close()
            Connec.Open()
            Dim Sqlkomut As New SqlCommand
            Sqlkomut.Connection = Connec

            Dim sda As New SqlClient.SqlDataAdapter(Sqlkomut)
            Dim dt As New DataTable()
            Sqlkomut.CommandText = "select * from TBLSTSABIT order by STOK_KODU"

            sda.Fill(dt)
            ' Binding a new table replaces the previous list. If anything above fails, Msg.Hata
            ' shows the error and the grid keeps its old data.
            UserControl11.GridControl1.DataSource = dt
            Connec.Close()
            ' Set after binding. The transfer loop depends on these checkboxes because it copies
            ' only checked rows.
            UserControl11.GridView1.OptionsSelection.MultiSelect = True
            UserControl11.GridView1.OptionsSelection.MultiSelectMode = GridMultiSelectMode.CheckBoxRowSelect
        Catch ex As Exception
            Msg.Hata(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads all TBLCASABIT rows from the source catalog into the second grid with checkbox
    ''' selection. CariAktarimUI reads its columns by name, such as CARI_KOD, CARI_ADRES and GSM1.
    ''' </summary>
    Private Sub KaynakCariGetir()
        Try
            ' Secili Database Baglantisi 
            Dim ConnBuilder = New SqlConnectionStringBuilder(Baglan.ConnectionString)
            ConnBuilder.InitialCatalog = txtKaynakVtAdi.SelectedItem
            Dim Connec = New SqlClient.SqlConnection(ConnBuilder.ConnectionString)

            If Connec.State = ConnectionState.Open Then Connec.Close()
            Connec.Open()
            Dim Sqlkomut As New SqlCommand
            Sqlkomut.Connection = Connec

            Dim sda As New SqlClient.SqlDataAdapter(Sqlkomut)
            Dim dt As New DataTable()

            ' There is no ORDER BY, so the rows arrive in whatever order the server returns them.
            Sqlkomut.CommandText = "select  * from TBLCASABIT"
            sda.Fill(dt)
            UserControl12.GridControl1.DataSource = dt
            Connec.Close()
            UserControl12.GridView1.OptionsSelection.MultiSelect = True
            UserControl12.GridView1.OptionsSelection.MultiSelectMode = GridMultiSelectMode.CheckBoxRowSelect
        Catch ex As Exception
            Msg.Hata(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Lists the source products that qualify for a recipe and shapes each row into the column
    ''' names of URTRECKART, so ReceteAktarimUI can copy grid cells straight into its insert
    ''' parameters. Renaming an alias here breaks the matching GetRowCellValue call there.
    ''' </summary>
    Private Sub KaynakReceteGetir()
        Try
            ' Secili Database Baglantisi 
            Dim ConnBuilder = New SqlConnectionStringBuilder(Baglan.ConnectionString)
            ConnBuilder.InitialCatalog = txtKaynakVtAdi.SelectedItem
            Dim Connec = New SqlClient.SqlConnection(ConnBuilder.ConnectionString)

            If Connec.State = ConnectionState.Open Then Connec.Close()
            Connec.Open()
            Dim Sqlkomut As New SqlCommand
            Sqlkomut.Connection = Connec

            Dim sda As New SqlClient.SqlDataAdapter(Sqlkomut)
            Dim dt As New DataTable()

            ' A product is listed when its STOK_KODU appears in TBLESNSTMAS with MAMULMU = 'E' and
            ' YAPKOD null. SUBSTRING with start 0 returns one character fewer than the given
            ' length. For a 100-character STOK_ADI, the first alias holds characters 1 to 78 and
            ' the second, starting at 79, holds 79 to 100, with no gap or overlap. The type, flag,
            ' depot and user codes are fixed values.
            Sqlkomut.CommandText = "  SELECT					 STOK_KODU as URTRECKOD,		SUBSTRING(STOK_ADI,0,79) as URTRECACIKLAMA ,SUBSTRING(STOK_ADI,79,159) as URTRECACIKLAMA2,1 as URTRECTIPI ,1 as URTRECCALFLAG
			,				'DP' as URTRECDEPOKOD,		STOK_KODU as URTRECMAMKOD  ,			SUBSTRING(STOK_ADI,0,79) as URTRECMAMCINS,		OLCU_BR1  as URTRECMAMBRM,			1 as URTRECMAMMIKTAR,			GETDATE() as URTRECREVTAR ,		'1' as URTRECILKKULKOD,			GETDATE() as URTRECILKTAR,				'1' as URTRECSONKULKOD,			GETDATE() as URTRECSONTAR FROM  [" & txtKaynakVtAdi.Text.Replace("]", "]]") & "]..TBLSTSABIT WITH(NOLOCK) 
WHERE  (STOK_KODU IN (SELECT STOKKODU FROM [" & txtKaynakVtAdi.Text.Replace("]", "]]") & "]..TBLESNSTMAS WHERE MAMULMU = 'E'  AND YAPKOD IS NULL ))  "
            sda.Fill(dt)
            UserControl13.GridControl1.DataSource = dt
            Connec.Close()
            UserControl13.GridView1.OptionsSelection.MultiSelect = True
            UserControl13.GridView1.OptionsSelection.MultiSelectMode = GridMultiSelectMode.CheckBoxRowSelect
        Catch ex As Exception
            Msg.Hata(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the checked rows of the first grid into the stock target catalog as STKKART models
    ''' through ManageStok, one CreateStok call per row, in one transaction that is committed after
    ''' the loop. A row that throws is logged as failed and the loop moves on. An error outside the
    ''' per-row handlers rolls the whole transaction back and reaches the outer handler, which shows
    ''' the form again and reports the error.
    ''' </summary>
    Private Sub StokAktarimUI()
        Try
            ' The KDV lookup must be loaded before any row is mapped, because KdvKisimGetir reads
            ' MasterKDVGrubu.
            If MasterKDVgrubuCek() Then
            Else
                Msg.Mesaj("Master Databaseyi Kontrol Ediniz İşlem Devam Edilemiyor ", True)
                Exit Sub
            End If
            ' A negative SelectedIndex means no list item is selected, and the connection below
            ' needs SelectedItem.
            If txtHedefStokVtAdi.SelectedIndex < 0 Then
                Msg.Mesaj("Ürünün aktarılacağı Veritabanını Seçiniz  ", True)
                Exit Sub
            End If
            ' Secili Database Baglantisi 
            Dim ConnBulder = New SqlConnectionStringBuilder(Baglan.ConnectionString)
            ' Stock writes go to the selected catalog over Baglan's server and login.
            ConnBulder.InitialCatalog = txtHedefStokVtAdi.SelectedItem
            Dim Connec = New SqlClient.SqlConnection(ConnBulder.ConnectionString)

            If Connec.State = ConnectionState.Open Then Connec.Close()
            Connec.Open()
            Dim SqlHedefKomut As New SqlCommand
            SqlHedefKomut.Connection = Connec
            ' ManageStok receives SqlHedefKomut, which carries this transaction.
            Dim trx As SqlTransaction = Connec.BeginTransaction()
            SqlHedefKomut.Transaction = trx


            Try

                Dim ObjManageStok = New ManageStok(SqlHedefKomut, txtHedefStokVtAdi.Text, "")
                ' Checked before the progress form opens. The early exit closes the connection
                ' while the transaction is still open, and nothing has been written yet.
                If UserControl11.GridView1.GetSelectedRows().Length = 0 Then
                    Msg.Mesaj("Seçili Ürün Bulunamadı", True)
                    Connec.Close()
                    Exit Sub
                End If
                ' The progress bar runs from 0 to the number of checked rows with a step of 1, so
                ' each PerformStep in the loop stands for one checked row. With 4 checked rows,
                ' each step adds 25 percent.
                Dim BilgiGoster = New FrmAktarimBilgiGoster
                BilgiGoster.Show()
                BilgiGoster.lbAktarilanSayi.Text = UserControl11.GridView1.GetSelectedRows().Length.ToString
                BilgiGoster.lbAktarilanModul.Text = "Ürün Aktarım İşlemi"
                BilgiGoster.PrIlerleme.Properties.Step = 1
                BilgiGoster.PrIlerleme.Properties.PercentView = True
                BilgiGoster.PrIlerleme.Properties.Maximum = Me.UserControl11.GridView1.GetSelectedRows().Length
                BilgiGoster.PrIlerleme.Properties.Minimum = 0
                ' The form is hidden while the loop runs. It is shown again after the loop, or in
                ' the outer handler when an error escapes.
                Me.Hide()
                ' Walks all data rows and skips the unchecked ones, instead of walking
                ' GetSelectedRows.
                For kayit As Integer = 0 To Me.UserControl11.GridView1.DataRowCount - 1
                    BilgiGoster.Refresh()
                    Try
                        If Me.UserControl11.GridView1.IsRowSelected(kayit) Then
                            ' A new list for each row, so CreateStok always receives exactly one
                            ' card.
                            Dim ListStok As New List(Of STKKART)
                            BilgiGoster.PrIlerleme.PerformStep()
                            BilgiGoster.PrIlerleme.Update()
                            Dim ModelStok As New STKKART
                            Dim ModelStokBarkod As New List(Of STKBARKOD)
                            Dim ModelStokFiyatlar As New List(Of STKFIYAT)

                            ModelStok.STKKOD = Me.UserControl11.GridView1.GetRowCellValue(kayit, "STOK_KODU").ToString
                            ModelStok.STKCINSI = Me.UserControl11.GridView1.GetRowCellValue(kayit, "STOK_ADI").ToString
                            ModelStok.STKBIRIM = Me.UserControl11.GridView1.GetRowCellValue(kayit, "OLCU_BR1").ToString
                            ModelStok.STKBIRIM2 = Me.UserControl11.GridView1.GetRowCellValue(kayit, "OLCU_BR2").ToString
                            ModelStok.STKOZKOD1 = Me.UserControl11.GridView1.GetRowCellValue(kayit, "KOD_1").ToString
                            ModelStok.STKOZKOD2 = Me.UserControl11.GridView1.GetRowCellValue(kayit, "KOD_2").ToString
                            ModelStok.STKOZKOD3 = Me.UserControl11.GridView1.GetRowCellValue(kayit, "KOD_3").ToString
                            ModelStok.STKOZKOD4 = Me.UserControl11.GridView1.GetRowCellValue(kayit, "KOD_4").ToString
                            ModelStok.STKOZKOD5 = Me.UserControl11.GridView1.GetRowCellValue(kayit, "KOD_5").ToString
                            ' The row's KDV rate is matched against MasterKDVGrubu; a rate with no
                            ' match gives -1.
                            ModelStok.STKGENKDVNO = KdvKisimGetir(Me.UserControl11.GridView1.GetRowCellValue(kayit, "KDV_ORANI").ToString)

                            ' Up to three barcodes are attached. A blank or whitespace-only cell
                            ' is skipped, and LISTSTKBARKOD is set only when at least one barcode
                            ' was found.
                            If Me.UserControl11.GridView1.GetRowCellValue(kayit, "BARKOD1").ToString.Trim.Length > 0 Then ModelStokBarkod.Add(New STKBARKOD() With {.STKBARKOD = Me.UserControl11.GridView1.GetRowCellValue(kayit, "BARKOD1").ToString, .STKBARSTKKOD = Me.UserControl11.GridView1.GetRowCellValue(kayit, "STOK_KODU").ToString})
                            If Me.UserControl11.GridView1.GetRowCellValue(kayit, "BARKOD2").ToString.Trim.Length > 0 Then ModelStokBarkod.Add(New STKBARKOD() With {.STKBARKOD = Me.UserControl11.GridView1.GetRowCellValue(kayit, "BARKOD2").ToString, .STKBARSTKKOD = Me.UserControl11.GridView1.GetRowCellValue(kayit, "STOK_KODU").ToString})
                            If Me.UserControl11.GridView1.GetRowCellValue(kayit, "BARKOD3").ToString.Trim.Length > 0 Then ModelStokBarkod.Add(New STKBARKOD() With {.STKBARKOD = Me.UserControl11.GridView1.GetRowCellValue(kayit, "BARKOD3").ToString, .STKBARSTKKOD = Me.UserControl11.GridView1.GetRowCellValue(kayit, "STOK_KODU").ToString})
                            If ModelStokBarkod.Count > 0 Then ModelStok.LISTSTKBARKOD = ModelStokBarkod

                            ' The text of txtKaynakAlisFiyNo picks the source price column at run
                            ' time, and txtHedefAlisFiyNo gives the target price number. Example:
                            ' a cell value of 12.5 with target number 3 adds a price with amount
                            ' 12.5, number 3 and item 1. A value of 0 or less adds nothing. A cell
                            ' that CDec cannot read makes the row fail, and the row is logged as
                            ' an error.
                            If CDec(Me.UserControl11.GridView1.GetRowCellValue(kayit, txtKaynakAlisFiyNo.Text).ToString()) > 0 Then ModelStokFiyatlar.Add(New STKFIYAT() With {.STKFIYSTKKOD = Me.UserControl11.GridView1.GetRowCellValue(kayit, "STOK_KODU").ToString, .STKFIYTUTAR = CDec(Me.UserControl11.GridView1.GetRowCellValue(kayit, txtKaynakAlisFiyNo.Text).ToString()), .STKFIYNO = CInt(txtHedefAlisFiyNo.EditValue), .STKFIYITEMNO = 1})
                            ' The sale price follows the same rule and goes in as item 2 under
                            ' txtHedefSatisFiyNo.
                            If CDec(Me.UserControl11.GridView1.GetRowCellValue(kayit, txtKaynakSatisfiyNo.Text).ToString()) > 0 Then ModelStokFiyatlar.Add(New STKFIYAT() With {.STKFIYSTKKOD = Me.UserControl11.GridView1.GetRowCellValue(kayit, "STOK_KODU").ToString, .STKFIYTUTAR = CDec(Me.UserControl11.GridView1.GetRowCellValue(kayit, txtKaynakSatisfiyNo.Text).ToString()), .STKFIYNO = CInt(txtHedefSatisFiyNo.EditValue), .STKFIYITEMNO = 2})

                            If ModelStokFiyatlar.Count > 0 Then ModelStok.LISTSTKFIYAT = ModelStokFiyatlar
                            ListStok.Add(ModelStok)
                            If ListStok.Count > 0 Then ObjManageStok.CreateStok(ListStok)
                            BilgiGoster.listDurum.Items.Add("Ürün Kodu: " & Me.UserControl11.GridView1.GetRowCellValue(kayit, "STOK_KODU").ToString & " Aktarıldı")
                            ' Lets the progress form repaint and the log list update while the
                            ' loop keeps the UI thread busy.
                            Application.DoEvents()
                        End If
                    Catch ex As Exception
                        ' If this read throws too, the exception leaves the loop and the handler
                        ' below rolls back the whole run.
                        BilgiGoster.listDurum.Items.Add("Ürün Kodu: " & Me.UserControl11.GridView1.GetRowCellValue(kayit, "STOK_KODU").ToString & " Hata Oluştu")
                    End Try
                Next kayit
                BilgiGoster.lbclose.Visible = True
                Me.Show()
                BilgiGoster.BringToFront()
                ' Commit happens only after every row has been attempted. An exception outside the
                ' per-row handlers rolls everything back and goes on to the outer handler.
                trx.Commit()
                Connec.Close()
            Catch ex As Exception
                Try
                    ' The rollback is wrapped so that a failure here is reported without hiding
                    ' the original exception, which Throw then passes on.
                    trx.Rollback()
                Catch ex2 As Exception
                    Msg.Hata(ex2)
                End Try
                Connec.Close()
                Throw
            End Try
        Catch ex As Exception
            ' Shows the form again, because it may have been hidden before the error.
            Me.Show()
            Msg.Hata(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Copies the checked rows of the second grid into the account target catalog as CARKART
    ''' models, each with one address, through ManageCari in one transaction. The flow matches
    ''' StokAktarimUI, but there is no KDV check, and the commit comes before the form is shown
    ''' again.
    ''' </summary>
    Private Sub CariAktarimUI()
        Try
            ' Secili Database Baglantisi
            Dim ConnBulder = New SqlConnectionStringBuilder(Baglan.ConnectionString)
            ' Write connection: Baglan's server and login with the selected account target
            ' catalog.
            ConnBulder.InitialCatalog = txtHedefCariVtAdi.SelectedItem
            Dim Connec = New SqlClient.SqlConnection(ConnBulder.ConnectionString)

            If Connec.State = ConnectionState.Open Then Connec.Close()
            Connec.Open()
            Dim SqlHedefKomut As New SqlCommand
            SqlHedefKomut.Connection = Connec
            Dim trx As SqlTransaction = Connec.BeginTransaction()
            SqlHedefKomut.Transaction = trx


            Try

                Dim ObjManageCari = New ManageCari(SqlHedefKomut, txtHedefCariVtAdi.Text, "")

                ' These values stay 0, so each address is written with type, reference number and
                ' item number 0.
                Dim CariTip As Integer = 0
                Dim CariRefNo As Integer = 0
                Dim CariItemNo As Integer = 0
                ' These address variables are declared outside the loop and emptied for each row.
                Dim AdresParcalari As New List(Of String)
                Dim Adres1 As String = ""
                Dim Adres2 As String = ""
                Dim Adres3 As String = ""

                If UserControl12.GridView1.GetSelectedRows().Length = 0 Then
                    Msg.Mesaj("Seçili Cari Bulunamadı", True)
                    Connec.Close()
                    Exit Sub
                End If
                Dim BilgiGoster = New FrmAktarimBilgiGoster
                BilgiGoster.Show()
                BilgiGoster.lbAktarilanSayi.Text = UserControl12.GridView1.GetSelectedRows().Length.ToString
                BilgiGoster.lbAktarilanModul.Text = "Cari Aktarım İşlemi"
                BilgiGoster.PrIlerleme.Properties.Step = 1
                BilgiGoster.PrIlerleme.Properties.PercentView = True
                BilgiGoster.PrIlerleme.Properties.Maximum = Me.UserControl12.GridView1.GetSelectedRows().Length
                BilgiGoster.PrIlerleme.Properties.Minimum = 0
                Me.Hide()
                For kayit As Integer = 0 To Me.UserControl12.GridView1.DataRowCount - 1
                    Try
                        If Me.UserControl12.GridView1.IsRowSelected(kayit) Then
                            Dim ListCari As New List(Of CARKART)
                            BilgiGoster.PrIlerleme.PerformStep()
                            BilgiGoster.PrIlerleme.Update()

                            Dim ModelCari As New CARKART

                            ' Each text value from the grid goes through
                            ' StringExtensions.TurkceKarakter before it reaches the model. The
                            ' code is converted the same way in the address and in the log lines.
                            ModelCari.CARKOD = StringExtensions.TurkceKarakter(Me.UserControl12.GridView1.GetRowCellValue(kayit, "CARI_KOD").ToString)
                            ModelCari.CARUNVAN = StringExtensions.TurkceKarakter(Me.UserControl12.GridView1.GetRowCellValue(kayit, "CARI_ISIM").ToString)
                            ModelCari.CAROZKOD1 = StringExtensions.TurkceKarakter(Me.UserControl12.GridView1.GetRowCellValue(kayit, "RAPOR_KODU1").ToString)
                            ModelCari.CAROZKOD2 = StringExtensions.TurkceKarakter(Me.UserControl12.GridView1.GetRowCellValue(kayit, "RAPOR_KODU2").ToString)
                            ModelCari.CAROZKOD3 = StringExtensions.TurkceKarakter(Me.UserControl12.GridView1.GetRowCellValue(kayit, "RAPOR_KODU3").ToString)
                            ModelCari.CAROZKOD4 = StringExtensions.TurkceKarakter(Me.UserControl12.GridView1.GetRowCellValue(kayit, "RAPOR_KODU4").ToString)
                            ModelCari.CAROZKOD5 = StringExtensions.TurkceKarakter(Me.UserControl12.GridView1.GetRowCellValue(kayit, "RAPOR_KODU5").ToString)
                            ModelCari.CARDOVKOD1 = StringExtensions.TurkceKarakter(Me.UserControl12.GridView1.GetRowCellValue(kayit, "DOVIZ_TIPI").ToString)
                            ModelCari.CARDOVTUR1 = StringExtensions.TurkceKarakter(Me.UserControl12.GridView1.GetRowCellValue(kayit, "DOVIZ_TURU").ToString)
                            ModelCari.CARVERDAIRE = StringExtensions.TurkceKarakter(Me.UserControl12.GridView1.GetRowCellValue(kayit, "VERGI_DAIRESI").ToString)
                            ModelCari.CARVERHESNO = StringExtensions.TurkceKarakter(Me.UserControl12.GridView1.GetRowCellValue(kayit, "VERGI_NUMARASI").ToString)
                            ModelCari.CARACIK1 = StringExtensions.TurkceKarakter(Me.UserControl12.GridView1.GetRowCellValue(kayit, "ACIK1").ToString)
                            ModelCari.CARACIK2 = StringExtensions.TurkceKarakter(Me.UserControl12.GridView1.GetRowCellValue(kayit, "ACIK2").ToString)
                            ModelCari.CARACIK3 = StringExtensions.TurkceKarakter(Me.UserControl12.GridView1.GetRowCellValue(kayit, "ACIK3").ToString)
                            ModelCari.CAREKCHAR2 = StringExtensions.TurkceKarakter(Me.UserControl12.GridView1.GetRowCellValue(kayit, "M_KOD").ToString)
                            ' A fixed value. M_KOD feeds both CAREKCHAR2 above and CARMUHKODU
                            ' below.
                            ModelCari.CARMUHTIPI = 3
                            ModelCari.CARMUHKODU = StringExtensions.TurkceKarakter(Me.UserControl12.GridView1.GetRowCellValue(kayit, "M_KOD").ToString)
                            ModelCari.CARGRUPKOD = StringExtensions.TurkceKarakter(Me.UserControl12.GridView1.GetRowCellValue(kayit, "GRUP_KODU").ToString)

                            ' Reset for every row, so a row with an empty CARI_ADRES does not
                            ' inherit the previous row's address.
                            Adres1 = "" : Adres2 = "" : Adres3 = ""
                            If Me.UserControl12.GridView1.GetRowCellValue(kayit, "CARI_ADRES").ToString.Length > 0 Then
                                ' The address is cut into 75-character pieces and only the first
                                ' three are used. A 160-character address gives pieces of 75, 75
                                ' and 10 characters; anything past 225 characters is dropped.
                                AdresParcalari = VeriyiParcalaraAyir(StringExtensions.TurkceKarakter(Me.UserControl12.GridView1.GetRowCellValue(kayit, "CARI_ADRES").ToString))
                                ' The Count checks keep an address of fewer than three pieces from
                                ' indexing past the list; missing pieces stay empty.
                                Adres1 = If(AdresParcalari.Count >= 1 AndAlso AdresParcalari(0) IsNot Nothing, AdresParcalari(0), "")
                                Adres2 = If(AdresParcalari.Count >= 2 AndAlso AdresParcalari(1) IsNot Nothing, AdresParcalari(1), "")
                                Adres3 = If(AdresParcalari.Count >= 3 AndAlso AdresParcalari(2) IsNot Nothing, AdresParcalari(2), "")

                            End If

                            Dim ListAdres As New List(Of ADRESLER)
                            ' One address per account, keyed by the converted CARI_KOD, with
                            ' POSTAKODU, ULKE_KODU, CARI_IL, CARI_ILCE and GSM1 copied in.
                            ListAdres.Add(New ADRESLER() With {.ADRTIP = CariTip, .ADRKOD1 = StringExtensions.TurkceKarakter(Me.UserControl12.GridView1.GetRowCellValue(kayit, "CARI_KOD").ToString), .ADRREFNO = CariRefNo, .ADRITEMNO = CariItemNo, .ADRADRES1 = Adres1, .ADRADRES2 = Adres2, .ADRADRES3 = Adres3, .ADRPOSTAKOD = StringExtensions.TurkceKarakter(Me.UserControl12.GridView1.GetRowCellValue(kayit, "POSTAKODU").ToString), .ADRULKE = StringExtensions.TurkceKarakter(Me.UserControl12.GridView1.GetRowCellValue(kayit, "ULKE_KODU").ToString), .ADRIL = StringExtensions.TurkceKarakter(Me.UserControl12.GridView1.GetRowCellValue(kayit, "CARI_IL").ToString), .ADRILCE = StringExtensions.TurkceKarakter(Me.UserControl12.GridView1.GetRowCellValue(kayit, "CARI_ILCE").ToString), .ADRTEL1 = StringExtensions.TurkceKarakter(Me.UserControl12.GridView1.GetRowCellValue(kayit, "GSM1").ToString)})
                            ModelCari.LISTADRESLER = ListAdres
                            ListCari.Add(ModelCari)
                            ' ListCari holds only this account, so InsertCari runs once per
                            ' checked row.
                            ObjManageCari.InsertCari(ListCari)
                            BilgiGoster.listDurum.Items.Add("Cari Kodu: " + StringExtensions.TurkceKarakter(Me.UserControl12.GridView1.GetRowCellValue(kayit, "CARI_KOD").ToString) & " Aktarıldı")
                            Application.DoEvents()
                        End If
                    Catch ex As Exception
                        ' Failed rows get a leading '* *' so they stand out in the log.
                        BilgiGoster.listDurum.Items.Add("* * Cari Kodu: " & StringExtensions.TurkceKarakter(Me.UserControl12.GridView1.GetRowCellValue(kayit, "CARI_KOD").ToString) & " Hatalı")
                    End Try
                Next kayit
                ' Commit is followed by closing the connection.
                trx.Commit()
                ' The connection is closed right after the commit, before the close label of the
                ' progress form appears.
                Connec.Close()
                BilgiGoster.lbclose.Visible = True
                Me.Show()
                BilgiGoster.BringToFront()
            Catch ex As Exception
                Try
                    trx.Rollback()
                Catch ex2 As Exception
                    Msg.Hata(ex2)
                End Try
                Connec.Close()
                Throw
            End Try
        Catch ex As Exception
            Me.Show()
            Msg.Hata(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the recipes checked in the third grid into the recipe target catalog. For each recipe
    ''' it skips codes that already exist in URTRECKART, inserts the header row, then reads the
    ''' product's full component tree from the source with SetKaynakRecete and inserts each node
    ''' into URTRECDETAY. A savepoint taken per recipe lets one failed recipe be undone alone, and
    ''' the single transaction is committed after the loop. Unlike the stock and account transfers,
    ''' this one has no confirmation prompt and does not hide the form.
    ''' </summary>
    Private Sub ReceteAktarimUI()
        Try
            'Hedef Baglantı

            Dim ConnBulder = New SqlConnectionStringBuilder(Baglan.ConnectionString)
            ConnBulder.InitialCatalog = txtHedefReceteVtAdi.SelectedItem
            Dim Connec = New SqlClient.SqlConnection(ConnBulder.ConnectionString)

            If Connec.State = ConnectionState.Open Then Connec.Close()
            Connec.Open()
            Dim SqlKomut As New SqlCommand
            SqlKomut.Connection = Connec
            ' The transaction starts before the selection check; the early exit below closes the
            ' connection with nothing written.
            Dim trx As SqlTransaction = Connec.BeginTransaction()
            SqlKomut.Transaction = trx

            If UserControl13.GridView1.GetSelectedRows().Length = 0 Then
                Msg.Mesaj("Seçili Reçete Bulunamadı", True)
                Connec.Close()
                Exit Sub
            End If
            Dim BilgiGoster = New FrmAktarimBilgiGoster
            BilgiGoster.Show()
            BilgiGoster.lbAktarilanSayi.Text = UserControl13.GridView1.GetSelectedRows().Length.ToString
            BilgiGoster.lbAktarilanModul.Text = "Reçete Aktarım İşlemi"
            BilgiGoster.PrIlerleme.Properties.Step = 1
            BilgiGoster.PrIlerleme.Properties.PercentView = True
            BilgiGoster.PrIlerleme.Properties.Maximum = Me.UserControl13.GridView1.GetSelectedRows().Length
            BilgiGoster.PrIlerleme.Properties.Minimum = 0

            Try

                ' Iterates over all data rows and acts only on the checked ones, like the other
                ' transfers.
                For kayit As Integer = 0 To Me.UserControl13.GridView1.DataRowCount - 1
                    Try
                        If Me.UserControl13.GridView1.IsRowSelected(kayit) Then
                            ' A failure rolls back to this savepoint: only this recipe's rows.
                            trx.Save("Recete")
                            ' The savepoint is taken before the existence check, so a skipped
                            ' recipe leaves a savepoint that is never used. Every row reuses the
                            ' name Recete; SQL Server rolls back to the most recent savepoint with
                            ' a repeated name, which is this row's.
                            BilgiGoster.PrIlerleme.PerformStep()
                            BilgiGoster.PrIlerleme.Update()
                            SqlKomut.Parameters.Clear()
                            ' Checks whether the code exists in the target catalog, through the
                            ' same transaction. A count above zero logs the code as found and
                            ' skips it without writing.
                            SqlKomut.CommandText = "select count(*) from URTRECKART where  URTRECKOD=@URTRECKOD"
                            SqlKomut.Parameters.AddWithValue("@URTRECKOD", Me.UserControl13.GridView1.GetRowCellValue(kayit, "URTRECKOD").ToString)
                            Dim VarmiRecete As Integer = CInt(SqlKomut.ExecuteScalar())
                            If VarmiRecete > 0 Then
                                BilgiGoster.listDurum.Items.Add("** Reçete Kodu  : " & Me.UserControl13.GridView1.GetRowCellValue(kayit, "URTRECKOD").ToString & " Bulundu Aktarılmadı")
                                Continue For
                            End If

                            SqlKomut.Parameters.Clear()
                            ' Header insert. Every value comes from the grid columns shaped by
                            ' KaynakReceteGetir and is passed as a string through AddWithValue.
                            SqlKomut.CommandText = "INSERT INTO URTRECKART ([URTRECKOD], [URTRECACIKLAMA],URTRECACIKLAMA2,  [URTRECTIPI], [URTRECCALFLAG], 
                                                                             [URTRECDEPOKOD], [URTRECMAMKOD], [URTRECMAMCINS], [URTRECMAMBRM], [URTRECMAMMIKTAR],
                                                                             [URTRECREVTAR], [URTRECILKKULKOD], [URTRECILKTAR], [URTRECSONKULKOD], [URTRECSONTAR])
                                     VALUES                  (@URTRECKOD,
                                                            @URTRECACIKLAMA,
                                                            @URTRECACIKLAMA2,
                                                            @URTRECTIPI,
                                                            @URTRECCALFLAG,
                                                            @URTRECDEPOKOD,
                                                            @URTRECMAMKOD,
                                                            @URTRECMAMCINS,
                                                            @URTRECMAMBRM,
                                                            @URTRECMAMMIKTAR,
                                                            @URTRECREVTAR,
                                                            @URTRECILKKULKOD,
                                                            @URTRECILKTAR,
                                                            @URTRECSONKULKOD,
                                                            @URTRECSONTAR)"
                            SqlKomut.Parameters.AddWithValue("@URTRECKOD", Me.UserControl13.GridView1.GetRowCellValue(kayit, "URTRECKOD").ToString)
                            SqlKomut.Parameters.AddWithValue("@URTRECACIKLAMA", Me.UserControl13.GridView1.GetRowCellValue(kayit, "URTRECACIKLAMA").ToString)
                            SqlKomut.Parameters.AddWithValue("@URTRECACIKLAMA2", Me.UserControl13.GridView1.GetRowCellValue(kayit, "URTRECACIKLAMA2").ToString)
                            SqlKomut.Parameters.AddWithValue("@URTRECTIPI", Me.UserControl13.GridView1.GetRowCellValue(kayit, "URTRECTIPI").ToString)
                            SqlKomut.Parameters.AddWithValue("@URTRECCALFLAG", Me.UserControl13.GridView1.GetRowCellValue(kayit, "URTRECCALFLAG").ToString)
                            SqlKomut.Parameters.AddWithValue("@URTRECDEPOKOD", Me.UserControl13.GridView1.GetRowCellValue(kayit, "URTRECDEPOKOD").ToString)
                            SqlKomut.Parameters.AddWithValue("@URTRECMAMKOD", Me.UserControl13.GridView1.GetRowCellValue(kayit, "URTRECMAMKOD").ToString)
                            SqlKomut.Parameters.AddWithValue("@URTRECMAMCINS", Me.UserControl13.GridView1.GetRowCellValue(kayit, "URTRECMAMCINS").ToString)
                            SqlKomut.Parameters.AddWithValue("@URTRECMAMBRM", Me.UserControl13.GridView1.GetRowCellValue(kayit, "URTRECMAMBRM").ToString)
                            SqlKomut.Parameters.AddWithValue("@URTRECMAMMIKTAR", Me.UserControl13.GridView1.GetRowCellValue(kayit, "URTRECMAMMIKTAR").ToString)
                            ' The revision, first and last dates are today's date as an
                            ' eight-digit year-month-day string, not the GETDATE values shown in
                            ' the grid.
                            SqlKomut.Parameters.AddWithValue("@URTRECREVTAR", Date.Now.ToString("yyyyMMdd"))
                            SqlKomut.Parameters.AddWithValue("@URTRECILKKULKOD", Me.UserControl13.GridView1.GetRowCellValue(kayit, "URTRECILKKULKOD").ToString)
                            SqlKomut.Parameters.AddWithValue("@URTRECILKTAR", Date.Now.ToString("yyyyMMdd"))
                            SqlKomut.Parameters.AddWithValue("@URTRECSONKULKOD", Me.UserControl13.GridView1.GetRowCellValue(kayit, "URTRECSONKULKOD").ToString)
                            SqlKomut.Parameters.AddWithValue("@URTRECSONTAR", Date.Now.ToString("yyyyMMdd"))

                            SqlKomut.ExecuteNonQuery()
                            BilgiGoster.listDurum.Items.Add("Reçete Kodu  : " & Me.UserControl13.GridView1.GetRowCellValue(kayit, "URTRECKOD").ToString & " Oluşturuldu")
                            Dim DtbBilesenKayitlari As DataTable
                            ' SetKaynakRecete opens its own connection to the source catalog,
                            ' outside this transaction. The rows it returns include one row for
                            ' the product itself.
                            DtbBilesenKayitlari = SetKaynakRecete(Me.UserControl13.GridView1.GetRowCellValue(kayit, "URTRECKOD").ToString)
                            Try
                                ' The product's own row (ID '0', PARENTID '0') is inserted here
                                ' too, alongside its components.
                                For d As Integer = 0 To DtbBilesenKayitlari.Rows.Count - 1
                                    SqlKomut.Parameters.Clear()
                                    SqlKomut.CommandText = "INSERT INTO  URTRECDETAY ([URTRECKOD], [URTRECKEY], [URTRECPARENT], [URTRECSATIRTIP], 
                                                         [URTRECSTKKOD], [URTRECSTKCINS], [URTRECSTKBRM], [URTRECSTKGRUP], 
                                                         [URTRECMIKTAR], [URTRECMIKTAR2], [URTRECMIKTAR3], [URTRECEN],
                                                         [URTRECBOY], [URTRECKALINLIK], [URTRECKALITE], [URTRECACIKLAMA], 
                                                         [URTRECOPR], [URTRECOPRSURE], [URTRECSETUPSURE])
                                             VALUES      (@URTRECKOD,@URTRECKEY,
                                                          @URTRECPARENT,'1',
                                                          @URTRECSTKKOD,@URTRECSTKCINS,
                                                          @URTRECSTKBRM,'BİLİNMİYOR',
                                                          @URTRECMIKTAR,'0',
                                                          '0','0',
                                                          '0','0',
                                                          '',@URTRECACIKLAMA,
                                                            '','','')"
                                    ' Node mapping: IMAMULKOD becomes the recipe code, PARENTID
                                    ' goes to both URTRECKEY and URTRECACIKLAMA, and the node's
                                    ' own dotted ID goes to URTRECPARENT. The line type, the group
                                    ' and the extra size and quantity columns are fixed literals
                                    ' in the statement.
                                    SqlKomut.Parameters.AddWithValue("@URTRECKOD", DtbBilesenKayitlari(d)("IMAMULKOD").ToString)
                                    SqlKomut.Parameters.AddWithValue("@URTRECKEY", DtbBilesenKayitlari(d)("PARENTID").ToString)
                                    SqlKomut.Parameters.AddWithValue("@URTRECPARENT", DtbBilesenKayitlari(d)("ID").ToString)
                                    SqlKomut.Parameters.AddWithValue("@URTRECSTKKOD", DtbBilesenKayitlari(d)("HAM_KODU").ToString)
                                    SqlKomut.Parameters.AddWithValue("@URTRECSTKCINS", DtbBilesenKayitlari(d)("HAM_ADI").ToString)
                                    SqlKomut.Parameters.AddWithValue("@URTRECSTKBRM", DtbBilesenKayitlari(d)("BIRIM").ToString)
                                    ' MIKTAR is the only value converted to a number. A cell that
                                    ' CDec cannot read throws and sends the recipe to the
                                    ' savepoint rollback below.
                                    SqlKomut.Parameters.AddWithValue("@URTRECMIKTAR", CDec(DtbBilesenKayitlari(d)("MIKTAR").ToString))
                                    SqlKomut.Parameters.AddWithValue("@URTRECACIKLAMA", DtbBilesenKayitlari(d)("PARENTID").ToString)
                                    SqlKomut.ExecuteNonQuery()
                                Next
                                BilgiGoster.listDurum.Items.Add("Reçete Kodu  : " & Me.UserControl13.GridView1.GetRowCellValue(kayit, "URTRECKOD").ToString & " Bileşenleri eklendi ")
                            Catch ex As Exception
                                ' Rolls back this recipe's header and component rows only.
                                trx.Rollback("Recete")
                                BilgiGoster.listDurum.Items.Add("Reçete Kodu  : " & Me.UserControl13.GridView1.GetRowCellValue(kayit, "URTRECKOD").ToString & " Bileşenleri Hata Oluştu ")
                                ' Skips the final added message; the rollback above has undone the
                                ' header and any components already written for this recipe.
                                Continue For
                            End Try

                            BilgiGoster.listDurum.Items.Add("Reçete Kodu  : " & Me.UserControl13.GridView1.GetRowCellValue(kayit, "URTRECKOD").ToString & " Varitabanına Eklendi ")
                        End If

                    Catch ex As Exception
                        ' Same as above: this rolls back only this recipe's work.
                        trx.Rollback("Recete")
                        ' Catches failures in the existence check or in the header insert, and
                        ' undoes this recipe the same way.
                        BilgiGoster.listDurum.Items.Add("Reçete Kodu  : " & Me.UserControl13.GridView1.GetRowCellValue(kayit, "URTRECKOD").ToString & " Hata oluştu ")
                    End Try
                Next kayit
                ' Commits every recipe that was not rolled back to its savepoint.
                trx.Commit()
                Application.DoEvents()
                BilgiGoster.lbclose.Visible = True
                Me.Show()
                BilgiGoster.BringToFront()
                Connec.Close()
            Catch ex As Exception
                ' An error outside the per-recipe handlers rolls back the whole run, including
                ' recipes already logged as added. The form is shown again without an error
                ' message.
                BilgiGoster.lbclose.Visible = True
                Me.Show()
                BilgiGoster.BringToFront()
                trx.Rollback()
            End Try



        Catch ex As Exception
            ' Reached for connection or setup errors before the loop, and when the rollback above
            ' fails.
            Msg.Hata(ex)
        End Try


    End Sub

    ''' <summary>
    ''' Reads the full bill of materials for one product from the source database. A failure is
    ''' thrown to the caller, which then rolls that recipe back and reports it.
    ''' </summary>
    Private Function SetKaynakRecete(ReceteKodu As String) As DataTable
        ' Secili Database Baglantisi 
        Dim ConnBuilder = New SqlConnectionStringBuilder(Baglan.ConnectionString)
        ' Runs on the source catalog. The query's tables are unqualified, so they resolve in this
        ' catalog.
        ConnBuilder.InitialCatalog = txtKaynakVtAdi.SelectedItem
        Dim Connec = New SqlClient.SqlConnection(ConnBuilder.ConnectionString)

        If Connec.State = ConnectionState.Open Then Connec.Close()
        Connec.Open()
        Dim Sqlkomut As New SqlCommand
        Sqlkomut.Connection = Connec

        Dim sda As New SqlClient.SqlDataAdapter(Sqlkomut)
        Dim dt As New DataTable()

        ' Recursive CTE: the anchor takes the product's direct components, numbered by HAM_KODU,
        ' with PARENTID '0'. The recursive part joins components that are themselves products and
        ' gives them dotted IDs under their parent, one level higher. Example: product P with
        ' components A and B, where A is made of C, gives A '1', B '2', and C '1.1' with PARENTID
        ' '1'. The final UNION adds P itself as ID '0' with MIKTAR 1. A production count fixed at
        ' 1 multiplies MIKTAR, and maxrecursion 0 lifts SQL Server's default limit of 100 levels.
        Sqlkomut.CommandText = " DECLARE   @MAMULKOD varchar(40),
    @URETIMADETI INT;
	set @MAMULKOD=@ReceteKodu;
	set @URETIMADETI =1;
    WITH RECETE AS
    (

	  SELECT 
            	@MAMULKOD as IMAMULKOD,MAMUL_KODU, HAM_KODU,  MIKTAR,  OPNO,INCKEYNO,  0 AS SEVIYE,
            ROW_NUMBER() OVER (ORDER BY HAM_KODU) AS SIRA,
            CAST((ROW_NUMBER() OVER (ORDER BY HAM_KODU)) AS VARCHAR(64)) AS 'ID',
            CAST('0' AS VARCHAR(64)) AS 'PARENTID' 
        FROM TBLSTOKURM
        WHERE MAMUL_KODU = @MAMULKOD 

        UNION ALL
		


        SELECT 
			@MAMULKOD as IMAMULKOD,
            R.MAMUL_KODU, 
            R.HAM_KODU, 
            R.MIKTAR,
            R.OPNO,
			R.INCKEYNO,
            CTE.SEVIYE+1,
            ROW_NUMBER() OVER (ORDER BY R.HAM_KODU) AS SIRA,
            CAST(CAST(CTE.ID AS VARCHAR(64)) + '.' + 
			CAST(ROW_NUMBER() OVER (ORDER BY R.HAM_KODU) AS VARCHAR(64)) AS VARCHAR(64)) AS 'ID',
            CAST(CTE.ID AS VARCHAR(64)) AS 'PARENTID'
        FROM TBLSTOKURM R
        INNER JOIN RECETE CTE ON R.MAMUL_KODU = CTE.HAM_KODU
    )


        SELECT 
	   	@MAMULKOD as IMAMULKOD,
        MAMUL_KODU, 
        HAM_KODU, 
        MIKTAR*@URETIMADETI AS MIKTAR,
		INCKEYNO,
        SEVIYE, 
        SIRA, 
        ID, 
        PARENTID, 
        OPNO,
        (SELECT TOP 1  SUBSTRING(STOK_ADI ,0,79)FROM TBLSTSABIT WHERE STOK_KODU = MAMUL_KODU) AS MAMUL_ADI,
		 (SELECT TOP 1 OLCU_BR1  FROM TBLSTSABIT WHERE STOK_KODU = MAMUL_KODU) AS BIRIM,
      (SELECT TOP 1 SUBSTRING(STOK_ADI ,0,79) FROM TBLSTSABIT WHERE STOK_KODU = HAM_KODU) AS HAM_ADI,
		(SELECT  TOP 1 [$ FIAT] FROM _GLB_SON_FIAT WHERE [STOK KODU]=HAM_KODU) as SONFIY,
		ISNULL((SELECT COUNT(*) FROM TBLSTOKURM F WHERE F.MAMUL_KODU=RECETE.HAM_KODU),0) AS SAY

    FROM RECETE --WHERE ISNULL((SELECT COUNT(*) FROM TBLSTOKURM F WHERE F.MAMUL_KODU=RECETE.HAM_KODU),0)=0 --WHERE HAM_KODU='G305010003' 
	UNION
	SELECT @MAMULKOD as IMAMULKOD, @MAMULKOD, @MAMULKOD, 1 AS MIKTAR, 0 AS INCKEYNO, 0 AS SEVIYE, 0 AS SIRA, '0' AS ID, '0' AS PARENTID, 0 AS OPNO,
	(SELECT TOP 1 SUBSTRING(STOK_ADI ,0,79) FROM TBLSTSABIT WHERE STOK_KODU = @MAMULKOD) AS MAMUL_ADI,
	 (SELECT TOP 1 OLCU_BR1  FROM TBLSTSABIT WHERE STOK_KODU = @MAMULKOD) AS BIRIM,
	    (SELECT TOP 1 SUBSTRING(STOK_ADI ,0,79) FROM TBLSTSABIT WHERE STOK_KODU = @MAMULKOD) AS HAM_ADI,		
		ISNULL((SELECT  TOP 1 [$ FIAT] FROM _GLB_SON_FIAT WHERE [STOK KODU]=@MAMULKOD),0) as SONFIY,
		ISNULL((SELECT COUNT(*) FROM TBLSTOKURM F WHERE F.MAMUL_KODU=@MAMULKOD),0) AS SAY
    OPTION (maxrecursion 0);"
        ' The recipe code is bound as a parameter and copied into @MAMULKOD inside the batch.
        Sqlkomut.Parameters.AddWithValue("@ReceteKodu", ReceteKodu)

        sda.Fill(dt)
        Connec.Close()
        Return dt

    End Function

    ''' <summary>
    ''' Writes the current connection fields to My.Settings and saves them. Both list loaders call
    ''' it, even when their fields are blank.
    ''' </summary>
    Private Sub SetDatabaseBilgi()
        My.Settings.KaynakServer = txtKaynakServer.Text
        My.Settings.KaynakKadi = txtKaynakKadi.Text
        My.Settings.KaynakSifre = txtKaynakSifre.Text
        My.Settings.KaynakVtAdi = txtKaynakVtAdi.Text

        My.Settings.HedefServer = txtHedefServer.Text
        My.Settings.HedefKadi = txtHedefKadi.Text
        My.Settings.HedefSifre = txtHedefSifre.Text
        ' Only the stock target catalog is saved under HedefVtAdi.
        My.Settings.HedefVtAdi = txtHedefStokVtAdi.Text
        My.Settings.HedefMasterDB = txtHedefMasterDb.Text
        My.Settings.Save()
    End Sub

    ''' <summary>
    ''' Returns the KDVKISNO whose KDVKISORAN equals the given rate, by a linear scan of
    ''' MasterKDVGrubu; the first match wins. Example: with rows (2, 8) and (3, 18), a rate of 18
    ''' returns 3. The caller passes the grid text, which is converted to Integer at the call.
    ''' </summary>
    Private Function KdvKisimGetir(gelenveri As Integer) As Integer

        ' MasterKDVgrubuCek empties this table before each fill, so it holds only the chosen
        ' master database's rows.
        For q As Integer = 0 To MasterKDVGrubu.Rows.Count - 1

            If gelenveri = CType(MasterKDVGrubu(q)("KDVKISORAN").ToString, Integer) Then
                Return CType(MasterKDVGrubu(q)("KDVKISNO").ToString, Integer)
            End If

        Next

        ' Returns -1 when no group matches or the table is empty.
        Return -1
    End Function

    ''' <summary>
    ''' Splits a string into consecutive pieces of at most 75 characters, with the last piece
    ''' shorter: 160 characters give 75, 75 and 10. An empty string gives an empty list, and a
    ''' Nothing argument throws on veri.Length.
    ''' </summary>
    Public Function VeriyiParcalaraAyir(ByVal veri As String) As List(Of String)
        ' Sonuçları saklamak için bir liste oluştur
        Dim parcalar As New List(Of String)()
        ' String'i 75 karakterlik parçalara ayır
        Dim i As Integer = 0
        While i < veri.Length
            ' 75 karakterlik parça al
            Dim parca As String = veri.Substring(i, Math.Min(75, veri.Length - i))
            ' Parçayı listeye ekle
            parcalar.Add(parca)
            ' Bir sonraki 75 karakter başlangıç indeksine geç
            i += 75
        End While

        ' Ayrılan parçaları döndür
        Return parcalar
    End Function
#End Region


    ''' <summary>
    ''' Asks for confirmation and starts the stock transfer only on OK.
    ''' </summary>
    Private Sub SimpleButton2_Click(sender As System.Object, e As System.EventArgs) Handles SimpleButton2.Click
        Try
            If Msg.Sor(" Ürünleri Aktarmak istediğinizden Emin Misiniz ...", False) = DialogResult.OK Then
                StokAktarimUI()
            Else
                Exit Sub
            End If
        Catch ex As Exception
            Msg.Hata(ex)
        End Try

    End Sub

    ''' <summary>
    ''' Same prompt for accounts. CariAktarimUI reports its own errors, and anything that still
    ''' escapes is swallowed here.
    ''' </summary>
    Private Sub SimpleButton3_Click(sender As System.Object, e As System.EventArgs) Handles SimpleButton3.Click

        Try
            If Msg.Sor("Carileri Aktarmak istediğinizden Emin Misiniz  ...", False) = DialogResult.OK Then
                CariAktarimUI()
            Else
                Exit Sub
            End If
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Enables SimpleButton3 only while the account grid has at least one selected row.
    ''' </summary>
    Private Sub GridView1_SelectionChanged(sender As Object, e As DevExpress.Data.SelectionChangedEventArgs)
        Try
            If UserControl12.GridView1.SelectedRowsCount > 0 Then
                SimpleButton3.Enabled = True

            Else
                SimpleButton3.Enabled = False
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Shared by both target price fields. It points Islemler.Command at the stock target catalog
    ''' with the txtHedef server and login, then opens the price type list dialog. On OK it writes
    ''' the FiyNo of the first result into whichever field raised the event. The connection is
    ''' created but not opened here, and errors are swallowed.
    ''' </summary>
    Private Sub txtHedefSatisFiyNo_ButtonClick(sender As System.Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles txtHedefSatisFiyNo.ButtonClick, txtHedefAlisFiyNo.ButtonClick

        Try

            Dim FiyBagConnBuilder As New SqlClient.SqlConnectionStringBuilder
            FiyBagConnBuilder.DataSource = txtHedefServer.Text.Trim
            FiyBagConnBuilder.UserID = txtHedefKadi.Text.Trim
            FiyBagConnBuilder.Password = txtHedefSifre.Text.Trim
            FiyBagConnBuilder.IntegratedSecurity = False
            FiyBagConnBuilder.PersistSecurityInfo = True
            FiyBagConnBuilder.InitialCatalog = txtHedefStokVtAdi.Text
            Dim FiyBagSqlConn = New SqlClient.SqlConnection(FiyBagConnBuilder.ConnectionString)
            Islemler.Command = New SqlClient.SqlCommand With {.Connection = FiyBagSqlConn}
            Dim WfrmFiyatTip As New ObredexForms.FrmListStkFiyatTip
            If WfrmFiyatTip.ShowDialog = DialogResult.OK Then
                TryCast(sender, ButtonEdit).Text = WfrmFiyatTip.Result(0).FiyNo
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Reloads the target database lists on demand.
    ''' </summary>
    Private Sub SimpleButton6_Click(sender As System.Object, e As System.EventArgs) Handles SimpleButton6.Click
        HedefVeritabaniSQLBaglanti()
    End Sub

    ''' <summary>
    ''' Loads the database names of the target server into all four target lists, but only when the
    ''' server, login and password are all filled in. Then, unless an error occurred, it saves the
    ''' fields to settings and rebuilds Baglan from the source fields.
    ''' </summary>
    Private Sub HedefVeritabaniSQLBaglanti()
        Try
            'Hedef Server Kısmı Veritabanı Boş Degilse <> ve SifreBos Degilse
            If txtHedefServer.Text <> "" Then
                If txtHedefKadi.Text <> "" Then
                    If txtHedefSifre.Text <> "" Then
                        Dim strb As New SqlConnectionStringBuilder

                        strb.DataSource = txtHedefServer.Text.Trim
                        strb.UserID = txtHedefKadi.Text.Trim
                        strb.Password = txtHedefSifre.Text.Trim
                        strb.IntegratedSecurity = False
                        strb.PersistSecurityInfo = True
                        ' The names are read from sys.databases through the master catalog,
                        ' ordered by name.
                        strb.InitialCatalog = "master"
                        Dim conn As New SqlClient.SqlConnection(strb.ConnectionString)
                        If conn.State = ConnectionState.Open Then conn.Close()
                        conn.Open()
                        Dim sqlkomut As New SqlCommand
                        sqlkomut.Connection = conn
                        ' Islemler.Command is left pointing at this open connection; sqlkomut is a
                        ' separate command on the same connection.
                        Islemler.Command = New SqlClient.SqlCommand With {.Connection = conn}
                        sqlkomut.CommandText = "SELECT name from sys.databases order by name"

                        Dim sda As New SqlClient.SqlDataAdapter(sqlkomut)
                        Dim dt As New DataTable()
                        sda.Fill(dt)

                        ' All four lists are cleared and refilled from the same name list, so the
                        ' stock, master, account and recipe targets offer the same choices.
                        txtHedefStokVtAdi.Properties.Items.Clear()
                        txtHedefMasterDb.Properties.Items.Clear()
                        txtHedefCariVtAdi.Properties.Items.Clear()
                        txtHedefReceteVtAdi.Properties.Items.Clear()
                        For w As Integer = 0 To dt.Rows.Count - 1
                            txtHedefStokVtAdi.Properties.Items.Add(dt(w)(0).ToString)
                            txtHedefMasterDb.Properties.Items.Add(dt(w)(0).ToString)
                            txtHedefCariVtAdi.Properties.Items.Add(dt(w)(0).ToString)
                            txtHedefReceteVtAdi.Properties.Items.Add(dt(w)(0).ToString)
                        Next
                    End If
                End If
            End If
            SetDatabaseBilgi()
            ' Rebuilt from the source fields so that Baglan follows any edits made before this
            ' call.
            Baglan.ConnectionString = New SqlConnectionStringBuilder With {.DataSource = txtKaynakServer.Text, .InitialCatalog = txtKaynakVtAdi.Text, .PersistSecurityInfo = True, .UserID = txtKaynakKadi.Text, .Password = txtKaynakSifre.Text}.ConnectionString
        Catch ex As Exception
            Msg.Hata(ex)
        End Try
    End Sub

    Private Sub SimpleButton5_Click(sender As System.Object, e As System.EventArgs) Handles SimpleButton5.Click
        KaynakVeritabaniSQLBaglanti()
    End Sub

    ''' <summary>
    ''' Source counterpart of HedefVeritabaniSQLBaglanti: it fills only txtKaynakVtAdi and reports
    ''' success, then saves settings and rebuilds Baglan the same way.
    ''' </summary>
    Private Sub KaynakVeritabaniSQLBaglanti()
        Try

            'Kaynak Server Kısmı Veritabanı Boş Degilse <> ve SifreBos Degilse
            If txtKaynakServer.Text <> "" Then
                If txtKaynakKadi.Text <> "" Then
                    If txtKaynakSifre.Text <> "" Then
                        Dim strb As New SqlConnectionStringBuilder

                        strb.DataSource = txtKaynakServer.Text.Trim
                        strb.UserID = txtKaynakKadi.Text.Trim
                        strb.Password = txtKaynakSifre.Text.Trim
                        strb.IntegratedSecurity = False
                        strb.PersistSecurityInfo = True
                        strb.InitialCatalog = "master"
                        Dim conn As New SqlClient.SqlConnection(strb.ConnectionString)
                        If conn.State = ConnectionState.Open Then conn.Close()
                        conn.Open()
                        Dim sqlkomut As New SqlCommand
                        sqlkomut.Connection = conn
                        Islemler.Command = New SqlClient.SqlCommand With {.Connection = conn}
                        sqlkomut.CommandText = "SELECT name from sys.databases order by name"

                        Dim sda As New SqlClient.SqlDataAdapter(sqlkomut)
                        Dim dt As New DataTable()
                        sda.Fill(dt)

                        txtKaynakVtAdi.Properties.Items.Clear()

                        For w As Integer = 0 To dt.Rows.Count - 1
                            txtKaynakVtAdi.Properties.Items.Add(dt(w)(0).ToString)
                        Next
                        ' Shown only when the list was loaded; blank fields skip both the load and
                        ' this message.
                        Msg.Mesaj("Bağlantı Başarılı", False)
                    End If
                End If
            End If
            SetDatabaseBilgi()
            Baglan.ConnectionString = New SqlConnectionStringBuilder With {.DataSource = txtKaynakServer.Text, .InitialCatalog = txtKaynakVtAdi.Text, .PersistSecurityInfo = True, .UserID = txtKaynakKadi.Text, .Password = txtKaynakSifre.Text}.ConnectionString
        Catch ex As Exception
            Msg.Hata(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Only the button whose Kind reads Search reloads the list.
    ''' </summary>
    Private Sub txtKaynakVtAdi_ButtonClick(sender As System.Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles txtKaynakVtAdi.ButtonClick
        If e.Button.Kind.ToString = "Search" Then KaynakVeritabaniSQLBaglanti()
    End Sub

    ''' <summary>
    ''' Shared by the four target lists. Only the button at index 1 reloads them, and errors that
    ''' reach this handler are ignored.
    ''' </summary>
    Private Sub txtHedefMasterDb_ButtonClick(sender As System.Object, e As DevExpress.XtraEditors.Controls.ButtonPressedEventArgs) Handles txtHedefMasterDb.ButtonClick, txtHedefReceteVtAdi.ButtonClick, txtHedefCariVtAdi.ButtonClick, txtHedefStokVtAdi.ButtonClick
        Try
            If e.Button.Index = 1 Then
                HedefVeritabaniSQLBaglanti()
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Both target price numbers are required before the stock list loads, because StokAktarimUI
    ''' converts them with CInt for each price it writes.
    ''' </summary>
    Private Sub SimpleButton4_Click(sender As System.Object, e As System.EventArgs) Handles SimpleButton4.Click
        If txtHedefAlisFiyNo.Text.Trim.Length = 0 Then
            Msg.Mesaj("Alış Fiyat no giriniz", True)
            txtHedefAlisFiyNo.Focus()
            Exit Sub
        End If
        If txtHedefSatisFiyNo.Text.Trim.Length = 0 Then
            Msg.Mesaj("Satış Fiyat no giriniz", True)
            txtHedefSatisFiyNo.Focus()
            Exit Sub
        End If
        KaynakStokGetir()


    End Sub

    ''' <summary>
    ''' The account list loads only after an account target catalog is picked from the list.
    ''' </summary>
    Private Sub SimpleButton7_Click(sender As System.Object, e As System.EventArgs) Handles SimpleButton7.Click
        If txtHedefCariVtAdi.SelectedIndex = -1 Then
            Msg.Mesaj("Hedef Veritabanı Seçili Olmak zorunda", True)
            txtHedefCariVtAdi.Focus()
            Exit Sub
        End If
        KaynakCariGetir()
    End Sub

    Private Sub AktarimUI_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Enables PanelControl2 only when the server, login and password are non-blank after trimming
    ''' on both the source and the target side. Any blank field disables it.
    ''' </summary>
    Public Sub KaynakHedefBaglantiKontrolu()
        If txtKaynakServer.Text.Trim <> "" And txtKaynakKadi.Text.Trim <> "" And txtKaynakSifre.Text.Trim <> "" Then
            If txtHedefServer.Text.Trim <> "" And txtHedefKadi.Text.Trim <> "" And txtHedefSifre.Text.Trim <> "" Then
                PanelControl2.Enabled = True
                Exit Sub
            End If
        End If

        PanelControl2.Enabled = False

    End Sub

    ''' <summary>
    ''' Re-checks on each edit of the six connection fields, so the panel follows the fields as they
    ''' are typed.
    ''' </summary>
    Private Sub txtKaynakServer_EditValueChanged(sender As System.Object, e As System.EventArgs) Handles txtKaynakServer.EditValueChanged, txtKaynakSifre.EditValueChanged, txtKaynakKadi.EditValueChanged, txtHedefSifre.EditValueChanged, txtHedefServer.EditValueChanged, txtHedefKadi.EditValueChanged
        KaynakHedefBaglantiKontrolu()
    End Sub

    ''' <summary>
    ''' Loads the recipe candidates only once a recipe target catalog is picked.
    ''' </summary>
    Private Sub SimpleButton1_Click(sender As System.Object, e As System.EventArgs) Handles SimpleButton1.Click

        If txtHedefReceteVtAdi.SelectedIndex = -1 Then
            Msg.Mesaj("Hedef Veritabanı Seçili Olmak zorunda", True)
            txtHedefReceteVtAdi.Focus()
            Exit Sub
        End If
        KaynakReceteGetir()
    End Sub

    ''' <summary>
    ''' Starts the recipe transfer at once, with no confirmation prompt.
    ''' </summary>
    Private Sub SimpleButton8_Click(sender As System.Object, e As System.EventArgs) Handles SimpleButton8.Click
        ReceteAktarimUI()


    End Sub

End Class
