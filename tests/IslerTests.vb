Imports System.Data.SqlClient
Imports ObredexCommon
Imports Xunit

''' <summary>One test per task of the program, through AktarimUI as the program joins it, on the
''' SQL Server stand-in; then the rules and error paths the tasks rest on.</summary>
<Collection("UI")>
Public Class IslerTests
    ''' <summary>
    ''' xUnit builds a new instance for every test, so Hazirla runs before each one: the kaynak,
    ''' hedef and master databases are rebuilt, the dialog record is emptied and every open form is
    ''' disposed.
    ''' </summary>
    Public Sub New()
        Hazirla()
    End Sub

    <Fact>
    Public Sub BaslangicKayitliAlanlariVeHedefListesiniGetirir()
        ' The first window connects both sides and picks the databases; pressing the target button
        ' again and closing it leaves those choices behind for the next window to read at
        ' start-up.
        Dim ilk = BagliPencere()
        ilk.SimpleButton6.PerformClick()
        ilk.Close()
        ' Setting the My.Forms default instance to Nothing makes the next access create a new
        ' AktarimUI instead of returning the closed one.
        Global.CallaRio.My.MyProject.Forms.AktarimUI = Nothing
        Dim ui = Global.CallaRio.My.MyProject.Forms.AktarimUI
        ui.Show()
        Assert.Equal("Netsis - Obredex ERP Transfer", ui.Text)
        Assert.Equal(Sunucu, ui.txtKaynakServer.Text)
        Assert.Equal(Sifre, ui.txtHedefSifre.Text)
        Assert.Equal("kaynak", ui.txtKaynakVtAdi.Text)
        Assert.Equal("hedef", ui.txtHedefStokVtAdi.Text)
        Assert.Equal("master", ui.txtHedefMasterDb.Text)
        ' The target database list is filled as the window starts, without pressing the connect
        ' button.
        Assert.Contains("hedef", ui.txtHedefStokVtAdi.Properties.Items)
        ' All six credential fields come back filled, so the transfer panel opens at once.
        Assert.True(ui.PanelControl2.Enabled)
    End Sub

    <Fact>
    Public Sub AktarimSekmeleriAltiAlanDoluykenAcik()
        Dim ui = Pencere()
        Assert.True(ui.PanelControl2.Enabled)
        ' A value of only a space counts as missing, so the panel closes.
        ui.txtHedefKadi.Text = " "
        Assert.False(ui.PanelControl2.Enabled)
        ui.txtHedefKadi.Text = Kullanici
        ui.txtKaynakServer.Text = ""
        Assert.False(ui.PanelControl2.Enabled)
    End Sub

    <Fact>
    Public Sub KaynakBaglantisiVeritabanlariniListeler_YanlisSifreHataGosterir()
        Dim ui = Pencere()
        ' On success the source connection shows exactly one message, lists the databases and
        ' stores the server in the settings.
        ui.SimpleButton5.PerformClick()
        Assert.Equal({"Bağlantı Başarılı"}, Mesajlar)
        Assert.Contains("kaynak", ui.txtKaynakVtAdi.Properties.Items)
        Assert.Equal(Sunucu, Global.CallaRio.My.MySettings.Default.KaynakServer)
        ' With a wrong password, the server's login error text is shown as the message.
        ui.txtKaynakSifre.Text = "yanlis"
        ui.SimpleButton5.PerformClick()
        Assert.StartsWith("Login failed for user 'sa'", Mesajlar.Last())
    End Sub

    <Fact>
    Public Sub HedefBaglantisiDortListeyiDoldurur()
        Dim ui = Pencere()
        ' One target connection fills all four target lists with the same names in the same order,
        ' and shows no message on success.
        ui.SimpleButton6.PerformClick()
        For Each c In {ui.txtHedefStokVtAdi, ui.txtHedefMasterDb, ui.txtHedefCariVtAdi, ui.txtHedefReceteVtAdi}
            Assert.Equal({"hedef", "kaynak", "master"}, c.Properties.Items)
        Next
        Assert.Empty(Mesajlar)
    End Sub

    <Fact>
    Public Sub FiyatNumarasiSecilenAlanaYazilir()
        Dim ui = BagliPencere()
        ' Row index 1 is the second row of the price-type dialog that DialoglariYanitla answers;
        ' the field below then receives "2".
        FiyatSatiri = 1
        ' The price field carries its picker as the only button inside a FlowLayoutPanel among its
        ' child controls.
        Dim dugme = ui.txtHedefSatisFiyNo.Controls.OfType(Of FlowLayoutPanel)().Single().Controls.OfType(Of Button)().Single()
        dugme.PerformClick()
        Assert.Equal("2", ui.txtHedefSatisFiyNo.Text)
        ' Only the field that owns the pressed button receives the number.
        Assert.Equal("", ui.txtHedefAlisFiyNo.Text)
    End Sub

    <Fact>
    Public Sub StokListesiFiyatNumarasiIster_SonraKoduSiraliListeler()
        Dim ui = BagliPencere()
        ' Each press stops at the first missing price number with its own message and loads no
        ' rows: first the purchase number, then, once that is "1", the sales number.
        ui.SimpleButton4.PerformClick()
        ui.txtHedefAlisFiyNo.Text = "1"
        ui.SimpleButton4.PerformClick()
        Assert.Equal({"Alış Fiyat no giriniz", "Satış Fiyat no giriniz"}, Mesajlar)
        Assert.Equal(0, ui.UserControl11.GridView1.DataRowCount)
        ui.txtHedefSatisFiyNo.Text = "2"
        ui.SimpleButton4.PerformClick()
        Dim kodlar = Enumerable.Range(0, ui.UserControl11.GridView1.DataRowCount).Select(Function(i) ui.UserControl11.GridView1.GetRowCellValue(i, "STOK_KODU").ToString())
        ' Once both numbers are set, the grid lists the stock cards in stock-code order.
        Assert.Equal({"ARA1", "HAM1", "HAM2", "MAMUL1"}, kodlar)
    End Sub

    ''' <summary>
    ''' Shared setup for the stock-transfer tests: a connected window with price numbers 1 and 2 and
    ''' the stock list loaded.
    ''' </summary>
    Private Function StokListesi() As AktarimUI
        Dim ui = BagliPencere()
        ui.txtHedefAlisFiyNo.Text = "1"
        ui.txtHedefSatisFiyNo.Text = "2"
        ui.SimpleButton4.PerformClick()
        Return ui
    End Function

    <Fact>
    Public Sub StokKartlariBarkodVeFiyatlarlaAktarilir_HataliSatirDigerleriniDurdurmaz()
        Calistir("hedef", "INSERT INTO STKKART (STKKOD) VALUES ('ARA1')")
        Dim ui = StokListesi()
        Isaretle(ui.UserControl11, "STOK_KODU", "ARA1", "HAM1", "HAM2", "MAMUL1")
        ui.SimpleButton2.PerformClick()
        Dim kart = Sorgu("hedef", "SELECT STKKOD, STKGENKDVNO, STKBIRIM2 FROM STKKART WHERE STKCINSI IS NOT NULL ORDER BY STKKOD")
        ' ARA1's failure does not stop the rows after it, and each card receives a VAT group
        ' number taken from the master database.
        Assert.Equal({"HAM1:3", "HAM2:2", "MAMUL1:-1"}, kart.Rows.Cast(Of DataRow)().Select(Function(r) r(0) & ":" & r(1)))
        Assert.Equal({"8690001", "8690002", "8690003", "8690010"}, Sorgu("hedef", "SELECT STKBARKOD FROM STKBARKOD ORDER BY 1").Rows.Cast(Of DataRow)().Select(Function(r) r(0).ToString()))
        Dim fiyat = Sorgu("hedef", "SELECT STKFIYSTKKOD, STKFIYTUTAR, STKFIYNO, STKFIYITEMNO FROM STKFIYAT ORDER BY 1, 4")
        ' InvariantCulture keeps the decimal point the same on any machine; HAM1 gets one price
        ' row, while HAM2 and MAMUL1 get one row for each chosen number.
        Assert.Equal({"HAM1 5.0000 1 1", "HAM2 12.5000 1 1", "HAM2 15.7500 2 2", "MAMUL1 30.0000 1 1", "MAMUL1 45.0000 2 2"},
                     fiyat.Rows.Cast(Of DataRow)().Select(Function(r) String.Join(" ", r.ItemArray.Select(Function(x) Convert.ToString(x, Globalization.CultureInfo.InvariantCulture)))))
        ' The progress window stays open after the run; the count of 4 includes the failed row,
        ' and the list has one line per row in grid order.
        Dim bilgi = Ilerleme()
        Assert.Equal("Ürün Aktarım İşlemi", bilgi.lbAktarilanModul.Text)
        Assert.Equal("4", bilgi.lbAktarilanSayi.Text)
        Assert.Equal("100%", bilgi.PrIlerleme.Text)
        Assert.Equal({"Ürün Kodu: ARA1 Hata Oluştu", "Ürün Kodu: HAM1 Aktarıldı", "Ürün Kodu: HAM2 Aktarıldı", "Ürün Kodu: MAMUL1 Aktarıldı"}, Satirlar(bilgi.listDurum))
        Assert.True(bilgi.lbclose.Visible)
        Assert.True(ui.Visible)
        ' A label has no PerformClick, so its protected OnClick is raised through reflection; this
        ' hides the progress window while the main window stays visible.
        bilgi.lbclose.GetType().GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(bilgi.lbclose, {EventArgs.Empty})
        Assert.False(bilgi.Visible)
    End Sub

    <Fact>
    Public Sub StokAktarimiMesajlari_VeriTabaniYokSeciliSatirYokMasterYok()
        Dim ui = StokListesi()
        ' Only the first question is answered Cancel, and that press does nothing more; each later
        ' press is answered OK and then stops at a different check, always after the question.
        Yanitlar.Enqueue(DialogResult.Cancel)
        ui.SimpleButton2.PerformClick()
        ui.SimpleButton2.PerformClick()
        ui.txtHedefStokVtAdi.Text = "yok"
        ui.SimpleButton2.PerformClick()
        ui.txtHedefMasterDb.Text = "kaynak"
        ui.SimpleButton2.PerformClick()
        Assert.Equal({" Ürünleri Aktarmak istediğinizden Emin Misiniz ...",
                      " Ürünleri Aktarmak istediğinizden Emin Misiniz ...", "Seçili Ürün Bulunamadı",
                      " Ürünleri Aktarmak istediğinizden Emin Misiniz ...", "Ürünün aktarılacağı Veritabanını Seçiniz  ",
                      " Ürünleri Aktarmak istediğinizden Emin Misiniz ...", "Master Databaseyi Kontrol Ediniz İşlem Devam Edilemiyor "}, Mesajlar)
        ' None of the four stopped attempts wrote a card.
        Assert.Equal(0, Sorgu("hedef", "SELECT COUNT(*) FROM STKKART").Rows(0)(0))
        ' The VAT groups come from the master database as it is now, not from earlier reads.
        Calistir("master", "UPDATE KDVKISIM SET KDVKISNO = 7 WHERE KDVKISORAN = 18")
        ui.txtHedefStokVtAdi.Text = "hedef"
        ui.txtHedefMasterDb.Text = "master"
        Isaretle(ui.UserControl11, "STOK_KODU", "HAM1")
        ui.SimpleButton2.PerformClick()
        Assert.Equal(7, Sorgu("hedef", "SELECT STKGENKDVNO FROM STKKART").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub CariListesiVeAktarimi_AdresParcalariVeTurkceHarfler()
        Dim ui = BagliPencere()
        ui.XtraTabControl1.SelectedTabPage = ui.XtraTabPage2
        ' Without a target customer database, the list button shows a message and loads nothing.
        ui.txtHedefCariVtAdi.Text = ""
        ui.SimpleButton7.PerformClick()
        Assert.Equal({"Hedef Veritabanı Seçili Olmak zorunda"}, Mesajlar)
        ui.txtHedefCariVtAdi.Text = "hedef"
        ui.SimpleButton7.PerformClick()
        Assert.Equal(2, ui.UserControl12.GridView1.DataRowCount)
        Isaretle(ui.UserControl12, "CARI_KOD", "C1", "C2")
        ui.SimpleButton3.PerformClick()
        Dim kart = Sorgu("hedef", "SELECT CARKOD, CARUNVAN, CARVERDAIRE, CARMUHTIPI, CARMUHKODU, CAREKCHAR2 FROM CARKART ORDER BY CARKOD")
        ' The title keeps its Turkish capital letters, and the account code is written both to
        ' CARMUHKODU and to CAREKCHAR2.
        Assert.Equal("C1|İSTANBUL ŞEKER DAĞITIM|Kadýköy|3|120.01|120.01", String.Join("|", kart.Rows(0).ItemArray))
        Dim adres = Sorgu("hedef", "SELECT ADRADRES1, ADRADRES2, ADRADRES3, ADRIL, ADRTIP, ADRITEMNO FROM ADRESLER ORDER BY ADRKOD1")
        ' The address is split into parts of 75, 75 and 20 characters; the first part is Ğ plus 74
        ' a's, so the Turkish letter survives.
        Assert.Equal("Ğ" & New String("a"c, 74), adres.Rows(0)(0))
        Assert.Equal(New String("b"c, 75), adres.Rows(0)(1))
        Assert.Equal(New String("c"c, 20), adres.Rows(0)(2))
        Assert.Equal("İSTANBUL", adres.Rows(0)(3))
        ' A customer with no address still gets an address row, with its three address parts
        ' blank.
        Assert.Equal("||", String.Join("|", adres.Rows(1).ItemArray.Take(3)))
        Assert.Equal({"Cari Kodu: C1 Aktarıldı", "Cari Kodu: C2 Aktarıldı"}, Satirlar(Ilerleme().listDurum))
    End Sub

    <Fact>
    Public Sub ReceteListesiVeAktarimi_TumBilesenAgaci_IkinciAktarimAtlanir()
        Dim ui = BagliPencere()
        ui.XtraTabControl1.SelectedTabPage = ui.XtraTabPage3
        ui.SimpleButton1.PerformClick()
        Dim gv = ui.UserControl13.GridView1
        Assert.Equal(1, gv.DataRowCount)
        Assert.Equal("MAMUL1", gv.GetRowCellValue(0, "URTRECKOD"))
        ' Both description columns reach the grid at their full stored lengths.
        Assert.Equal(78, gv.GetRowCellValue(0, "URTRECACIKLAMA").ToString().Length)
        Assert.Equal(New String("x"c, 12), gv.GetRowCellValue(0, "URTRECACIKLAMA2"))
        Isaretle(ui.UserControl13, "URTRECKOD", "MAMUL1")
        ui.SimpleButton8.PerformClick()
        Dim baslik = Sorgu("hedef", "SELECT URTRECMAMKOD, URTRECMAMBRM, URTRECDEPOKOD, URTRECTIPI, URTRECREVTAR FROM URTRECKART")
        ' The header takes unit AD, depot DP and type 1, and its revision date is the day of the
        ' transfer.
        Assert.Equal("MAMUL1|AD|DP|1|" & Date.Today.ToString("yyyyMMdd"), String.Join("|", baslik.Rows(0).ItemArray.Take(4)) & "|" & CDate(baslik.Rows(0)(4)).ToString("yyyyMMdd"))
        Dim detay = Sorgu("hedef", "SELECT URTRECKEY, URTRECPARENT, URTRECSTKKOD, URTRECMIKTAR, URTRECSTKGRUP FROM URTRECDETAY ORDER BY URTRECPARENT")
        ' The whole component tree is written: ARA1's own component HAM1 sits under parent key
        ' 1.1, beneath ARA1's key 1.
        Assert.Equal({"0 0 MAMUL1 1.0000 BİLİNMİYOR", "0 1 ARA1 2.0000 BİLİNMİYOR", "1 1.1 HAM1 1.2500 BİLİNMİYOR", "0 2 HAM2 0.5000 BİLİNMİYOR"},
                     detay.Rows.Cast(Of DataRow)().Select(Function(r) String.Join(" ", r.ItemArray.Select(Function(x) Convert.ToString(x, Globalization.CultureInfo.InvariantCulture)))))
        ' A second transfer finds MAMUL1 already in place, skips it, and adds no detail rows.
        ui.SimpleButton8.PerformClick()
        Assert.Equal({"** Reçete Kodu  : MAMUL1 Bulundu Aktarılmadı"}, Satirlar(Ilerleme().listDurum))
        Assert.Equal(4, Sorgu("hedef", "SELECT COUNT(*) FROM URTRECDETAY").Rows(0)(0))
    End Sub

    <Fact>
    Public Sub HataliReceteYalnizKendisiGeriAlinir_BilesenSorgusuHatasiBasligiYazmaz()
        ' ARA1 becomes a product with its own bill of materials, and MAMUL1 gets an extra
        ' component row holding a NULL field, so only MAMUL1's component writing fails.
        Calistir("kaynak", "UPDATE TBLESNSTMAS SET MAMULMU = 'E' WHERE STOKKODU = 'ARA1'; INSERT INTO TBLSTOKURM VALUES ('MAMUL1', 'HAM1', NULL, 1, 4)")
        Dim ui = BagliPencere()
        ui.XtraTabControl1.SelectedTabPage = ui.XtraTabPage3
        ui.SimpleButton1.PerformClick()
        Isaretle(ui.UserControl13, "URTRECKOD", "ARA1", "MAMUL1")
        ui.SimpleButton8.PerformClick()
        Dim receteler = Function() Sorgu("hedef", "SELECT URTRECKOD FROM URTRECKART").Rows.Cast(Of DataRow)().Select(Function(r) r(0).ToString())
        Assert.Equal({"ARA1"}, receteler())
        ' Only MAMUL1's header and details are rolled back; ARA1's two detail rows stay.
        Assert.Equal(2, Sorgu("hedef", "SELECT COUNT(*) FROM URTRECDETAY").Rows(0)(0))
        Assert.Equal("Reçete Kodu  : MAMUL1 Bileşenleri Hata Oluştu ", Satirlar(Ilerleme().listDurum).Last())
        ' Every source connection that read a bill of materials was closed.
        SqlConnection.ClearAllPools()
        Dim acik = 0
        For i = 1 To 40
            acik = CInt(Sorgu("master", "SELECT COUNT(*) FROM pg_stat_activity WHERE datname = 'kaynak'").Rows(0)(0))
            If acik = 0 Then Exit For
            Threading.Thread.Sleep(50)
        Next
        Assert.Equal(0, acik)
        ' A bill of materials that can't be read leaves no header behind.
        Calistir("kaynak", "DROP TABLE _GLB_SON_FIAT")
        ui.SimpleButton8.PerformClick()
        Assert.Equal({"ARA1"}, receteler())
        Assert.Equal("Reçete Kodu  : MAMUL1 Hata oluştu ", Satirlar(Ilerleme().listDurum).Last())
    End Sub

    <Fact>
    Public Sub BaskaProgramBaglantiyiVerir()
        ' The master database name must be set before the constructor runs, because the window
        ' built from a connection shows it in txtHedefMasterDb.
        Islemler.MasterName = "master"
        ' The given connection fills both sides with its server, user and password; its database
        ' becomes the source database and is selected in all three target lists.
        Dim ui As New AktarimUI(New SqlConnection($"Data Source={Sunucu};Initial Catalog=hedef;User ID={Kullanici};Password={Sifre}"))
        Assert.Equal(Sunucu, ui.txtKaynakServer.Text)
        Assert.Equal(Sifre, ui.txtHedefSifre.Text)
        Assert.Equal("hedef", ui.txtKaynakVtAdi.Text)
        Assert.Equal("master", ui.txtHedefMasterDb.Text)
        For Each c In {ui.txtHedefStokVtAdi, ui.txtHedefCariVtAdi, ui.txtHedefReceteVtAdi}
            Assert.Equal("hedef", c.SelectedItem)
        Next
    End Sub
End Class
