<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AktarimUI
    Inherits DevExpress.XtraEditors.XtraForm

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AktarimUI))
        Dim EditorButtonImageOptions1 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject1 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject2 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject3 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject4 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim EditorButtonImageOptions2 As DevExpress.XtraEditors.Controls.EditorButtonImageOptions = New DevExpress.XtraEditors.Controls.EditorButtonImageOptions()
        Dim SerializableAppearanceObject5 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject6 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject7 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Dim SerializableAppearanceObject8 As DevExpress.Utils.SerializableAppearanceObject = New DevExpress.Utils.SerializableAppearanceObject()
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.SimpleButton5 = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl3 = New DevExpress.XtraEditors.LabelControl()
        Me.txtKaynakSifre = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl2 = New DevExpress.XtraEditors.LabelControl()
        Me.txtKaynakKadi = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.txtKaynakServer = New DevExpress.XtraEditors.TextEdit()
        Me.txtKaynakVtAdi = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.SimpleButton6 = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl10 = New DevExpress.XtraEditors.LabelControl()
        Me.txtHedefServer = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl8 = New DevExpress.XtraEditors.LabelControl()
        Me.txtHedefMasterDb = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.LabelControl6 = New DevExpress.XtraEditors.LabelControl()
        Me.txtHedefKadi = New DevExpress.XtraEditors.TextEdit()
        Me.txtHedefSifre = New DevExpress.XtraEditors.TextEdit()
        Me.LabelControl7 = New DevExpress.XtraEditors.LabelControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.PanelControl3 = New DevExpress.XtraEditors.PanelControl()
        Me.SimpleButton10 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton9 = New DevExpress.XtraEditors.SimpleButton()
        Me.PanelControl2 = New DevExpress.XtraEditors.PanelControl()
        Me.XtraTabControl1 = New DevExpress.XtraTab.XtraTabControl()
        Me.XtraTabPage1 = New DevExpress.XtraTab.XtraTabPage()
        Me.UserControl11 = New CallaRio.UserControl1()
        Me.GroupControl3 = New DevExpress.XtraEditors.GroupControl()
        Me.LabelControl14 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl13 = New DevExpress.XtraEditors.LabelControl()
        Me.txtKaynakSatisfiyNo = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.txtKaynakAlisFiyNo = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.txtHedefSatisFiyNo = New DevExpress.XtraEditors.ButtonEdit()
        Me.txtHedefAlisFiyNo = New DevExpress.XtraEditors.ButtonEdit()
        Me.LabelControl12 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl11 = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.SimpleButton4 = New DevExpress.XtraEditors.SimpleButton()
        Me.SimpleButton2 = New DevExpress.XtraEditors.SimpleButton()
        Me.txtHedefStokVtAdi = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.SeparatorControl1 = New DevExpress.XtraEditors.SeparatorControl()
        Me.XtraTabPage2 = New DevExpress.XtraTab.XtraTabPage()
        Me.UserControl12 = New CallaRio.UserControl1()
        Me.GroupControl4 = New DevExpress.XtraEditors.GroupControl()
        Me.SimpleButton7 = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl9 = New DevExpress.XtraEditors.LabelControl()
        Me.txtHedefCariVtAdi = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.SimpleButton3 = New DevExpress.XtraEditors.SimpleButton()
        Me.XtraTabPage3 = New DevExpress.XtraTab.XtraTabPage()
        Me.UserControl13 = New CallaRio.UserControl1()
        Me.GroupControl5 = New DevExpress.XtraEditors.GroupControl()
        Me.SimpleButton1 = New DevExpress.XtraEditors.SimpleButton()
        Me.LabelControl15 = New DevExpress.XtraEditors.LabelControl()
        Me.txtHedefReceteVtAdi = New DevExpress.XtraEditors.ComboBoxEdit()
        Me.SimpleButton8 = New DevExpress.XtraEditors.SimpleButton()
        Me.XtraTabPage4 = New DevExpress.XtraTab.XtraTabPage()
        Me.UserControl14 = New CallaRio.UserControl1()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.txtKaynakSifre.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKaynakKadi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKaynakServer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKaynakVtAdi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.txtHedefServer.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHedefMasterDb.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHedefKadi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHedefSifre.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl3.SuspendLayout()
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl2.SuspendLayout()
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabControl1.SuspendLayout()
        Me.XtraTabPage1.SuspendLayout()
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl3.SuspendLayout()
        CType(Me.txtKaynakSatisfiyNo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKaynakAlisFiyNo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHedefSatisFiyNo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHedefAlisFiyNo.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHedefStokVtAdi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SeparatorControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabPage2.SuspendLayout()
        CType(Me.GroupControl4, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl4.SuspendLayout()
        CType(Me.txtHedefCariVtAdi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabPage3.SuspendLayout()
        CType(Me.GroupControl5, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl5.SuspendLayout()
        CType(Me.txtHedefReceteVtAdi.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.XtraTabPage4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupControl1
        '
        Me.GroupControl1.CaptionImageOptions.Image = CType(resources.GetObject("GroupControl1.CaptionImageOptions.Image"), System.Drawing.Image)
        Me.GroupControl1.Controls.Add(Me.SimpleButton5)
        Me.GroupControl1.Controls.Add(Me.LabelControl4)
        Me.GroupControl1.Controls.Add(Me.LabelControl3)
        Me.GroupControl1.Controls.Add(Me.txtKaynakSifre)
        Me.GroupControl1.Controls.Add(Me.LabelControl2)
        Me.GroupControl1.Controls.Add(Me.txtKaynakKadi)
        Me.GroupControl1.Controls.Add(Me.LabelControl1)
        Me.GroupControl1.Controls.Add(Me.txtKaynakServer)
        Me.GroupControl1.Controls.Add(Me.txtKaynakVtAdi)
        Me.GroupControl1.Dock = System.Windows.Forms.DockStyle.Left
        Me.GroupControl1.Location = New System.Drawing.Point(2, 2)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(320, 166)
        Me.GroupControl1.TabIndex = 0
        Me.GroupControl1.Text = "Kaynak Veritabanı"
        '
        'SimpleButton5
        '
        Me.SimpleButton5.ImageOptions.Image = CType(resources.GetObject("SimpleButton5.ImageOptions.Image"), System.Drawing.Image)
        Me.SimpleButton5.Location = New System.Drawing.Point(103, 134)
        Me.SimpleButton5.Name = "SimpleButton5"
        Me.SimpleButton5.Size = New System.Drawing.Size(207, 23)
        Me.SimpleButton5.TabIndex = 3
        Me.SimpleButton5.Text = "Kaynak Verirabanına Bağlan"
        '
        'LabelControl4
        '
        Me.LabelControl4.Location = New System.Drawing.Point(9, 111)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(66, 13)
        Me.LabelControl4.TabIndex = 7
        Me.LabelControl4.Text = "Veritabanı Adı"
        '
        'LabelControl3
        '
        Me.LabelControl3.Location = New System.Drawing.Point(9, 85)
        Me.LabelControl3.Name = "LabelControl3"
        Me.LabelControl3.Size = New System.Drawing.Size(62, 13)
        Me.LabelControl3.TabIndex = 5
        Me.LabelControl3.Text = "Kullanıcı Şifre"
        '
        'txtKaynakSifre
        '
        Me.txtKaynakSifre.Location = New System.Drawing.Point(103, 82)
        Me.txtKaynakSifre.Name = "txtKaynakSifre"
        Me.txtKaynakSifre.Size = New System.Drawing.Size(207, 20)
        Me.txtKaynakSifre.TabIndex = 2
        '
        'LabelControl2
        '
        Me.LabelControl2.Location = New System.Drawing.Point(9, 59)
        Me.LabelControl2.Name = "LabelControl2"
        Me.LabelControl2.Size = New System.Drawing.Size(55, 13)
        Me.LabelControl2.TabIndex = 3
        Me.LabelControl2.Text = "Kullanıcı Adı"
        '
        'txtKaynakKadi
        '
        Me.txtKaynakKadi.Location = New System.Drawing.Point(103, 56)
        Me.txtKaynakKadi.Name = "txtKaynakKadi"
        Me.txtKaynakKadi.Size = New System.Drawing.Size(207, 20)
        Me.txtKaynakKadi.TabIndex = 1
        '
        'LabelControl1
        '
        Me.LabelControl1.Location = New System.Drawing.Point(9, 33)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(70, 13)
        Me.LabelControl1.TabIndex = 1
        Me.LabelControl1.Text = "Kaynak Server"
        '
        'txtKaynakServer
        '
        Me.txtKaynakServer.Location = New System.Drawing.Point(103, 30)
        Me.txtKaynakServer.Name = "txtKaynakServer"
        Me.txtKaynakServer.Size = New System.Drawing.Size(207, 20)
        Me.txtKaynakServer.TabIndex = 0
        '
        'txtKaynakVtAdi
        '
        Me.txtKaynakVtAdi.Location = New System.Drawing.Point(103, 108)
        Me.txtKaynakVtAdi.Name = "txtKaynakVtAdi"
        Me.txtKaynakVtAdi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Search, "", -1, True, True, True, EditorButtonImageOptions1, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject1, SerializableAppearanceObject2, SerializableAppearanceObject3, SerializableAppearanceObject4, "", Nothing, Nothing, DevExpress.Utils.ToolTipAnchor.Default)})
        Me.txtKaynakVtAdi.Properties.NullText = " Kaynak Veritabanını Seçiniz"
        Me.txtKaynakVtAdi.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.txtKaynakVtAdi.Size = New System.Drawing.Size(207, 20)
        Me.txtKaynakVtAdi.TabIndex = 4
        '
        'GroupControl2
        '
        Me.GroupControl2.CaptionImageOptions.Image = CType(resources.GetObject("GroupControl2.CaptionImageOptions.Image"), System.Drawing.Image)
        Me.GroupControl2.Controls.Add(Me.SimpleButton6)
        Me.GroupControl2.Controls.Add(Me.LabelControl10)
        Me.GroupControl2.Controls.Add(Me.txtHedefServer)
        Me.GroupControl2.Controls.Add(Me.LabelControl8)
        Me.GroupControl2.Controls.Add(Me.txtHedefMasterDb)
        Me.GroupControl2.Controls.Add(Me.LabelControl6)
        Me.GroupControl2.Controls.Add(Me.txtHedefKadi)
        Me.GroupControl2.Controls.Add(Me.txtHedefSifre)
        Me.GroupControl2.Controls.Add(Me.LabelControl7)
        Me.GroupControl2.Dock = System.Windows.Forms.DockStyle.Left
        Me.GroupControl2.Location = New System.Drawing.Point(373, 2)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(320, 166)
        Me.GroupControl2.TabIndex = 1
        Me.GroupControl2.Text = "Hedef Veritabanı"
        '
        'SimpleButton6
        '
        Me.SimpleButton6.ImageOptions.Image = CType(resources.GetObject("SimpleButton6.ImageOptions.Image"), System.Drawing.Image)
        Me.SimpleButton6.Location = New System.Drawing.Point(105, 134)
        Me.SimpleButton6.Name = "SimpleButton6"
        Me.SimpleButton6.Size = New System.Drawing.Size(207, 23)
        Me.SimpleButton6.TabIndex = 3
        Me.SimpleButton6.Text = "Hedef Veritabanına Bağlan"
        '
        'LabelControl10
        '
        Me.LabelControl10.Location = New System.Drawing.Point(11, 111)
        Me.LabelControl10.Name = "LabelControl10"
        Me.LabelControl10.Size = New System.Drawing.Size(49, 13)
        Me.LabelControl10.TabIndex = 9
        Me.LabelControl10.Text = "Master DB"
        '
        'txtHedefServer
        '
        Me.txtHedefServer.Location = New System.Drawing.Point(105, 30)
        Me.txtHedefServer.Name = "txtHedefServer"
        Me.txtHedefServer.Size = New System.Drawing.Size(207, 20)
        Me.txtHedefServer.TabIndex = 0
        '
        'LabelControl8
        '
        Me.LabelControl8.Location = New System.Drawing.Point(11, 33)
        Me.LabelControl8.Name = "LabelControl8"
        Me.LabelControl8.Size = New System.Drawing.Size(64, 13)
        Me.LabelControl8.TabIndex = 9
        Me.LabelControl8.Text = "Hedef Server"
        '
        'txtHedefMasterDb
        '
        Me.txtHedefMasterDb.Location = New System.Drawing.Point(105, 108)
        Me.txtHedefMasterDb.Name = "txtHedefMasterDb"
        Me.txtHedefMasterDb.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo), New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Search, "", -1, True, True, True, EditorButtonImageOptions2, New DevExpress.Utils.KeyShortcut(System.Windows.Forms.Keys.None), SerializableAppearanceObject5, SerializableAppearanceObject6, SerializableAppearanceObject7, SerializableAppearanceObject8, "", Nothing, Nothing, DevExpress.Utils.ToolTipAnchor.Default)})
        Me.txtHedefMasterDb.Properties.NullText = "Master Database Seçiniz"
        Me.txtHedefMasterDb.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.txtHedefMasterDb.Size = New System.Drawing.Size(207, 20)
        Me.txtHedefMasterDb.TabIndex = 4
        '
        'LabelControl6
        '
        Me.LabelControl6.Location = New System.Drawing.Point(11, 85)
        Me.LabelControl6.Name = "LabelControl6"
        Me.LabelControl6.Size = New System.Drawing.Size(62, 13)
        Me.LabelControl6.TabIndex = 13
        Me.LabelControl6.Text = "Kullanıcı Şifre"
        '
        'txtHedefKadi
        '
        Me.txtHedefKadi.Location = New System.Drawing.Point(105, 56)
        Me.txtHedefKadi.Name = "txtHedefKadi"
        Me.txtHedefKadi.Size = New System.Drawing.Size(207, 20)
        Me.txtHedefKadi.TabIndex = 1
        '
        'txtHedefSifre
        '
        Me.txtHedefSifre.Location = New System.Drawing.Point(105, 82)
        Me.txtHedefSifre.Name = "txtHedefSifre"
        Me.txtHedefSifre.Size = New System.Drawing.Size(207, 20)
        Me.txtHedefSifre.TabIndex = 2
        '
        'LabelControl7
        '
        Me.LabelControl7.Location = New System.Drawing.Point(11, 59)
        Me.LabelControl7.Name = "LabelControl7"
        Me.LabelControl7.Size = New System.Drawing.Size(55, 13)
        Me.LabelControl7.TabIndex = 11
        Me.LabelControl7.Text = "Kullanıcı Adı"
        '
        'PanelControl1
        '
        Me.PanelControl1.Controls.Add(Me.GroupControl2)
        Me.PanelControl1.Controls.Add(Me.PanelControl3)
        Me.PanelControl1.Controls.Add(Me.GroupControl1)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(1070, 170)
        Me.PanelControl1.TabIndex = 1
        '
        'PanelControl3
        '
        Me.PanelControl3.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.PanelControl3.Controls.Add(Me.SimpleButton10)
        Me.PanelControl3.Controls.Add(Me.SimpleButton9)
        Me.PanelControl3.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelControl3.Location = New System.Drawing.Point(322, 2)
        Me.PanelControl3.Name = "PanelControl3"
        Me.PanelControl3.Size = New System.Drawing.Size(51, 166)
        Me.PanelControl3.TabIndex = 2
        '
        'SimpleButton10
        '
        Me.SimpleButton10.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SimpleButton10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SimpleButton10.ImageOptions.Image = CType(resources.GetObject("SimpleButton10.ImageOptions.Image"), System.Drawing.Image)
        Me.SimpleButton10.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter
        Me.SimpleButton10.Location = New System.Drawing.Point(0, 81)
        Me.SimpleButton10.Name = "SimpleButton10"
        Me.SimpleButton10.PaintStyle = DevExpress.XtraEditors.Controls.PaintStyles.Light
        Me.SimpleButton10.Size = New System.Drawing.Size(51, 85)
        Me.SimpleButton10.TabIndex = 1
        '
        'SimpleButton9
        '
        Me.SimpleButton9.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SimpleButton9.Dock = System.Windows.Forms.DockStyle.Top
        Me.SimpleButton9.ImageOptions.Image = CType(resources.GetObject("SimpleButton9.ImageOptions.Image"), System.Drawing.Image)
        Me.SimpleButton9.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter
        Me.SimpleButton9.Location = New System.Drawing.Point(0, 0)
        Me.SimpleButton9.Name = "SimpleButton9"
        Me.SimpleButton9.PaintStyle = DevExpress.XtraEditors.Controls.PaintStyles.Light
        Me.SimpleButton9.Size = New System.Drawing.Size(51, 81)
        Me.SimpleButton9.TabIndex = 0
        '
        'PanelControl2
        '
        Me.PanelControl2.Controls.Add(Me.XtraTabControl1)
        Me.PanelControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelControl2.Enabled = False
        Me.PanelControl2.Location = New System.Drawing.Point(0, 170)
        Me.PanelControl2.Name = "PanelControl2"
        Me.PanelControl2.Size = New System.Drawing.Size(1070, 420)
        Me.PanelControl2.TabIndex = 2
        '
        'XtraTabControl1
        '
        Me.XtraTabControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.XtraTabControl1.Location = New System.Drawing.Point(2, 2)
        Me.XtraTabControl1.Name = "XtraTabControl1"
        Me.XtraTabControl1.SelectedTabPage = Me.XtraTabPage1
        Me.XtraTabControl1.Size = New System.Drawing.Size(1066, 416)
        Me.XtraTabControl1.TabIndex = 0
        Me.XtraTabControl1.TabPages.AddRange(New DevExpress.XtraTab.XtraTabPage() {Me.XtraTabPage1, Me.XtraTabPage2, Me.XtraTabPage3, Me.XtraTabPage4})
        '
        'XtraTabPage1
        '
        Me.XtraTabPage1.Controls.Add(Me.UserControl11)
        Me.XtraTabPage1.Controls.Add(Me.GroupControl3)
        Me.XtraTabPage1.ImageOptions.Image = CType(resources.GetObject("XtraTabPage1.ImageOptions.Image"), System.Drawing.Image)
        Me.XtraTabPage1.Name = "XtraTabPage1"
        Me.XtraTabPage1.Size = New System.Drawing.Size(1064, 388)
        Me.XtraTabPage1.Text = "Ürün Aktarım"
        '
        'UserControl11
        '
        Me.UserControl11.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UserControl11.Location = New System.Drawing.Point(0, 91)
        Me.UserControl11.Name = "UserControl11"
        Me.UserControl11.Size = New System.Drawing.Size(1064, 297)
        Me.UserControl11.TabIndex = 2
        '
        'GroupControl3
        '
        Me.GroupControl3.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.NoBorder
        Me.GroupControl3.Controls.Add(Me.LabelControl14)
        Me.GroupControl3.Controls.Add(Me.LabelControl13)
        Me.GroupControl3.Controls.Add(Me.txtKaynakSatisfiyNo)
        Me.GroupControl3.Controls.Add(Me.txtKaynakAlisFiyNo)
        Me.GroupControl3.Controls.Add(Me.txtHedefSatisFiyNo)
        Me.GroupControl3.Controls.Add(Me.txtHedefAlisFiyNo)
        Me.GroupControl3.Controls.Add(Me.LabelControl12)
        Me.GroupControl3.Controls.Add(Me.LabelControl11)
        Me.GroupControl3.Controls.Add(Me.LabelControl5)
        Me.GroupControl3.Controls.Add(Me.SimpleButton4)
        Me.GroupControl3.Controls.Add(Me.SimpleButton2)
        Me.GroupControl3.Controls.Add(Me.txtHedefStokVtAdi)
        Me.GroupControl3.Controls.Add(Me.SeparatorControl1)
        Me.GroupControl3.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupControl3.Location = New System.Drawing.Point(0, 0)
        Me.GroupControl3.Name = "GroupControl3"
        Me.GroupControl3.ShowCaption = False
        Me.GroupControl3.Size = New System.Drawing.Size(1064, 91)
        Me.GroupControl3.TabIndex = 0
        '
        'LabelControl14
        '
        Me.LabelControl14.Location = New System.Drawing.Point(186, 61)
        Me.LabelControl14.Name = "LabelControl14"
        Me.LabelControl14.Size = New System.Drawing.Size(90, 13)
        Me.LabelControl14.TabIndex = 20
        Me.LabelControl14.Text = "Kaynak Satış Fiyatı"
        '
        'LabelControl13
        '
        Me.LabelControl13.Location = New System.Drawing.Point(186, 35)
        Me.LabelControl13.Name = "LabelControl13"
        Me.LabelControl13.Size = New System.Drawing.Size(83, 13)
        Me.LabelControl13.TabIndex = 19
        Me.LabelControl13.Text = "Kaynak Alış Fiyatı"
        '
        'txtKaynakSatisfiyNo
        '
        Me.txtKaynakSatisfiyNo.EditValue = "SATIS_FIAT1"
        Me.txtKaynakSatisfiyNo.Location = New System.Drawing.Point(284, 60)
        Me.txtKaynakSatisfiyNo.Name = "txtKaynakSatisfiyNo"
        Me.txtKaynakSatisfiyNo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtKaynakSatisfiyNo.Properties.Items.AddRange(New Object() {"SATIS_FIAT1", "SATIS_FIAT2", "SATIS_FIAT3", "SATIS_FIAT4"})
        Me.txtKaynakSatisfiyNo.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.txtKaynakSatisfiyNo.Size = New System.Drawing.Size(119, 20)
        Me.txtKaynakSatisfiyNo.TabIndex = 4
        '
        'txtKaynakAlisFiyNo
        '
        Me.txtKaynakAlisFiyNo.EditValue = "ALIS_FIAT1"
        Me.txtKaynakAlisFiyNo.Location = New System.Drawing.Point(284, 34)
        Me.txtKaynakAlisFiyNo.Name = "txtKaynakAlisFiyNo"
        Me.txtKaynakAlisFiyNo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtKaynakAlisFiyNo.Properties.Items.AddRange(New Object() {"ALIS_FIAT1", "ALIS_FIAT2", "ALIS_FIAT3", "ALIS_FIAT4"})
        Me.txtKaynakAlisFiyNo.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.txtKaynakAlisFiyNo.Size = New System.Drawing.Size(119, 20)
        Me.txtKaynakAlisFiyNo.TabIndex = 3
        '
        'txtHedefSatisFiyNo
        '
        Me.txtHedefSatisFiyNo.Location = New System.Drawing.Point(82, 60)
        Me.txtHedefSatisFiyNo.Name = "txtHedefSatisFiyNo"
        Me.txtHedefSatisFiyNo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.txtHedefSatisFiyNo.Size = New System.Drawing.Size(100, 20)
        Me.txtHedefSatisFiyNo.TabIndex = 2
        '
        'txtHedefAlisFiyNo
        '
        Me.txtHedefAlisFiyNo.Location = New System.Drawing.Point(82, 34)
        Me.txtHedefAlisFiyNo.Name = "txtHedefAlisFiyNo"
        Me.txtHedefAlisFiyNo.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton()})
        Me.txtHedefAlisFiyNo.Size = New System.Drawing.Size(100, 20)
        Me.txtHedefAlisFiyNo.TabIndex = 1
        '
        'LabelControl12
        '
        Me.LabelControl12.Location = New System.Drawing.Point(8, 61)
        Me.LabelControl12.Name = "LabelControl12"
        Me.LabelControl12.Size = New System.Drawing.Size(66, 13)
        Me.LabelControl12.TabIndex = 15
        Me.LabelControl12.Text = "Satış Fiyat No"
        '
        'LabelControl11
        '
        Me.LabelControl11.Location = New System.Drawing.Point(8, 35)
        Me.LabelControl11.Name = "LabelControl11"
        Me.LabelControl11.Size = New System.Drawing.Size(59, 13)
        Me.LabelControl11.TabIndex = 15
        Me.LabelControl11.Text = "Alış Fiyat No"
        '
        'LabelControl5
        '
        Me.LabelControl5.Location = New System.Drawing.Point(8, 8)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(66, 13)
        Me.LabelControl5.TabIndex = 15
        Me.LabelControl5.Text = "Veritabanı Adı"
        '
        'SimpleButton4
        '
        Me.SimpleButton4.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SimpleButton4.ImageOptions.Image = CType(resources.GetObject("SimpleButton4.ImageOptions.Image"), System.Drawing.Image)
        Me.SimpleButton4.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter
        Me.SimpleButton4.Location = New System.Drawing.Point(409, 7)
        Me.SimpleButton4.Name = "SimpleButton4"
        Me.SimpleButton4.Size = New System.Drawing.Size(88, 73)
        Me.SimpleButton4.TabIndex = 5
        Me.SimpleButton4.Text = "Listele"
        '
        'SimpleButton2
        '
        Me.SimpleButton2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SimpleButton2.ImageOptions.Image = CType(resources.GetObject("SimpleButton2.ImageOptions.Image"), System.Drawing.Image)
        Me.SimpleButton2.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter
        Me.SimpleButton2.Location = New System.Drawing.Point(503, 7)
        Me.SimpleButton2.Name = "SimpleButton2"
        Me.SimpleButton2.Size = New System.Drawing.Size(88, 73)
        Me.SimpleButton2.TabIndex = 6
        Me.SimpleButton2.Text = "Aktar"
        '
        'txtHedefStokVtAdi
        '
        Me.txtHedefStokVtAdi.Location = New System.Drawing.Point(82, 7)
        Me.txtHedefStokVtAdi.Name = "txtHedefStokVtAdi"
        Me.txtHedefStokVtAdi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtHedefStokVtAdi.Properties.NullText = "Verinin Aktarılacağı Veritabanı"
        Me.txtHedefStokVtAdi.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.txtHedefStokVtAdi.Size = New System.Drawing.Size(321, 20)
        Me.txtHedefStokVtAdi.TabIndex = 0
        '
        'SeparatorControl1
        '
        Me.SeparatorControl1.Location = New System.Drawing.Point(11, 56)
        Me.SeparatorControl1.Name = "SeparatorControl1"
        Me.SeparatorControl1.Padding = New System.Windows.Forms.Padding(0)
        Me.SeparatorControl1.Size = New System.Drawing.Size(389, 1)
        Me.SeparatorControl1.TabIndex = 21
        '
        'XtraTabPage2
        '
        Me.XtraTabPage2.Controls.Add(Me.UserControl12)
        Me.XtraTabPage2.Controls.Add(Me.GroupControl4)
        Me.XtraTabPage2.ImageOptions.Image = CType(resources.GetObject("XtraTabPage2.ImageOptions.Image"), System.Drawing.Image)
        Me.XtraTabPage2.Name = "XtraTabPage2"
        Me.XtraTabPage2.Size = New System.Drawing.Size(1064, 388)
        Me.XtraTabPage2.Text = "Cari Aktarım"
        '
        'UserControl12
        '
        Me.UserControl12.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UserControl12.Location = New System.Drawing.Point(0, 91)
        Me.UserControl12.Name = "UserControl12"
        Me.UserControl12.Size = New System.Drawing.Size(1064, 297)
        Me.UserControl12.TabIndex = 3
        '
        'GroupControl4
        '
        Me.GroupControl4.Controls.Add(Me.SimpleButton7)
        Me.GroupControl4.Controls.Add(Me.LabelControl9)
        Me.GroupControl4.Controls.Add(Me.txtHedefCariVtAdi)
        Me.GroupControl4.Controls.Add(Me.SimpleButton3)
        Me.GroupControl4.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupControl4.Location = New System.Drawing.Point(0, 0)
        Me.GroupControl4.Name = "GroupControl4"
        Me.GroupControl4.ShowCaption = False
        Me.GroupControl4.Size = New System.Drawing.Size(1064, 91)
        Me.GroupControl4.TabIndex = 2
        '
        'SimpleButton7
        '
        Me.SimpleButton7.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SimpleButton7.ImageOptions.Image = CType(resources.GetObject("SimpleButton7.ImageOptions.Image"), System.Drawing.Image)
        Me.SimpleButton7.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter
        Me.SimpleButton7.Location = New System.Drawing.Point(409, 7)
        Me.SimpleButton7.Name = "SimpleButton7"
        Me.SimpleButton7.Size = New System.Drawing.Size(88, 73)
        Me.SimpleButton7.TabIndex = 18
        Me.SimpleButton7.Text = "Listele"
        '
        'LabelControl9
        '
        Me.LabelControl9.Location = New System.Drawing.Point(10, 10)
        Me.LabelControl9.Name = "LabelControl9"
        Me.LabelControl9.Size = New System.Drawing.Size(66, 13)
        Me.LabelControl9.TabIndex = 17
        Me.LabelControl9.Text = "Veritabanı Adı"
        '
        'txtHedefCariVtAdi
        '
        Me.txtHedefCariVtAdi.EnterMoveNextControl = True
        Me.txtHedefCariVtAdi.Location = New System.Drawing.Point(82, 7)
        Me.txtHedefCariVtAdi.Name = "txtHedefCariVtAdi"
        Me.txtHedefCariVtAdi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtHedefCariVtAdi.Properties.NullText = "Verinin Aktarılacağı Veritabanı"
        Me.txtHedefCariVtAdi.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.txtHedefCariVtAdi.Size = New System.Drawing.Size(311, 20)
        Me.txtHedefCariVtAdi.TabIndex = 16
        '
        'SimpleButton3
        '
        Me.SimpleButton3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SimpleButton3.ImageOptions.Image = CType(resources.GetObject("SimpleButton3.ImageOptions.Image"), System.Drawing.Image)
        Me.SimpleButton3.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter
        Me.SimpleButton3.Location = New System.Drawing.Point(503, 7)
        Me.SimpleButton3.Name = "SimpleButton3"
        Me.SimpleButton3.Size = New System.Drawing.Size(88, 73)
        Me.SimpleButton3.TabIndex = 0
        Me.SimpleButton3.Text = "Aktar"
        '
        'XtraTabPage3
        '
        Me.XtraTabPage3.Controls.Add(Me.UserControl13)
        Me.XtraTabPage3.Controls.Add(Me.GroupControl5)
        Me.XtraTabPage3.ImageOptions.Image = CType(resources.GetObject("XtraTabPage3.ImageOptions.Image"), System.Drawing.Image)
        Me.XtraTabPage3.Name = "XtraTabPage3"
        Me.XtraTabPage3.Size = New System.Drawing.Size(1064, 388)
        Me.XtraTabPage3.Text = "Recete Aktarım"
        '
        'UserControl13
        '
        Me.UserControl13.Dock = System.Windows.Forms.DockStyle.Fill
        Me.UserControl13.Location = New System.Drawing.Point(0, 91)
        Me.UserControl13.Name = "UserControl13"
        Me.UserControl13.Size = New System.Drawing.Size(1064, 297)
        Me.UserControl13.TabIndex = 4
        '
        'GroupControl5
        '
        Me.GroupControl5.Controls.Add(Me.SimpleButton1)
        Me.GroupControl5.Controls.Add(Me.LabelControl15)
        Me.GroupControl5.Controls.Add(Me.txtHedefReceteVtAdi)
        Me.GroupControl5.Controls.Add(Me.SimpleButton8)
        Me.GroupControl5.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupControl5.Location = New System.Drawing.Point(0, 0)
        Me.GroupControl5.Name = "GroupControl5"
        Me.GroupControl5.ShowCaption = False
        Me.GroupControl5.Size = New System.Drawing.Size(1064, 91)
        Me.GroupControl5.TabIndex = 3
        '
        'SimpleButton1
        '
        Me.SimpleButton1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SimpleButton1.ImageOptions.Image = CType(resources.GetObject("SimpleButton1.ImageOptions.Image"), System.Drawing.Image)
        Me.SimpleButton1.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter
        Me.SimpleButton1.Location = New System.Drawing.Point(409, 7)
        Me.SimpleButton1.Name = "SimpleButton1"
        Me.SimpleButton1.Size = New System.Drawing.Size(88, 73)
        Me.SimpleButton1.TabIndex = 18
        Me.SimpleButton1.Text = "Listele"
        '
        'LabelControl15
        '
        Me.LabelControl15.Location = New System.Drawing.Point(10, 10)
        Me.LabelControl15.Name = "LabelControl15"
        Me.LabelControl15.Size = New System.Drawing.Size(66, 13)
        Me.LabelControl15.TabIndex = 17
        Me.LabelControl15.Text = "Veritabanı Adı"
        '
        'txtHedefReceteVtAdi
        '
        Me.txtHedefReceteVtAdi.Location = New System.Drawing.Point(82, 7)
        Me.txtHedefReceteVtAdi.Name = "txtHedefReceteVtAdi"
        Me.txtHedefReceteVtAdi.Properties.Buttons.AddRange(New DevExpress.XtraEditors.Controls.EditorButton() {New DevExpress.XtraEditors.Controls.EditorButton(DevExpress.XtraEditors.Controls.ButtonPredefines.Combo)})
        Me.txtHedefReceteVtAdi.Properties.NullText = "Verinin Aktarılacağı Veritabanı"
        Me.txtHedefReceteVtAdi.Properties.TextEditStyle = DevExpress.XtraEditors.Controls.TextEditStyles.DisableTextEditor
        Me.txtHedefReceteVtAdi.Size = New System.Drawing.Size(311, 20)
        Me.txtHedefReceteVtAdi.TabIndex = 16
        '
        'SimpleButton8
        '
        Me.SimpleButton8.Cursor = System.Windows.Forms.Cursors.Hand
        Me.SimpleButton8.ImageOptions.Image = CType(resources.GetObject("SimpleButton8.ImageOptions.Image"), System.Drawing.Image)
        Me.SimpleButton8.ImageOptions.ImageToTextAlignment = DevExpress.XtraEditors.ImageAlignToText.TopCenter
        Me.SimpleButton8.Location = New System.Drawing.Point(503, 7)
        Me.SimpleButton8.Name = "SimpleButton8"
        Me.SimpleButton8.Size = New System.Drawing.Size(88, 73)
        Me.SimpleButton8.TabIndex = 0
        Me.SimpleButton8.Text = "Aktar"
        '
        'XtraTabPage4
        '
        Me.XtraTabPage4.Controls.Add(Me.UserControl14)
        Me.XtraTabPage4.Name = "XtraTabPage4"
        Me.XtraTabPage4.Size = New System.Drawing.Size(1064, 388)
        Me.XtraTabPage4.Text = "Muhasebe"
        '
        'UserControl14
        '
        Me.UserControl14.Location = New System.Drawing.Point(538, 149)
        Me.UserControl14.Name = "UserControl14"
        Me.UserControl14.Size = New System.Drawing.Size(681, 487)
        Me.UserControl14.TabIndex = 0
        '
        'AktarimUI
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1070, 590)
        Me.Controls.Add(Me.PanelControl2)
        Me.Controls.Add(Me.PanelControl1)
        Me.Name = "AktarimUI"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Netsis - Obredex ERP Transfer"
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.txtKaynakSifre.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKaynakKadi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKaynakServer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKaynakVtAdi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        Me.GroupControl2.PerformLayout()
        CType(Me.txtHedefServer.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHedefMasterDb.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHedefKadi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHedefSifre.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        CType(Me.PanelControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl3.ResumeLayout(False)
        CType(Me.PanelControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl2.ResumeLayout(False)
        CType(Me.XtraTabControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabControl1.ResumeLayout(False)
        Me.XtraTabPage1.ResumeLayout(False)
        CType(Me.GroupControl3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl3.ResumeLayout(False)
        Me.GroupControl3.PerformLayout()
        CType(Me.txtKaynakSatisfiyNo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKaynakAlisFiyNo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHedefSatisFiyNo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHedefAlisFiyNo.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHedefStokVtAdi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SeparatorControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabPage2.ResumeLayout(False)
        CType(Me.GroupControl4, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl4.ResumeLayout(False)
        Me.GroupControl4.PerformLayout()
        CType(Me.txtHedefCariVtAdi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabPage3.ResumeLayout(False)
        CType(Me.GroupControl5, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl5.ResumeLayout(False)
        Me.GroupControl5.PerformLayout()
        CType(Me.txtHedefReceteVtAdi.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.XtraTabPage4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtKaynakServer As DevExpress.XtraEditors.TextEdit
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl3 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtKaynakSifre As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl2 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtKaynakKadi As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtHedefServer As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl8 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl6 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtHedefKadi As DevExpress.XtraEditors.TextEdit
    Friend WithEvents txtHedefSifre As DevExpress.XtraEditors.TextEdit
    Friend WithEvents LabelControl7 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents PanelControl2 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents XtraTabControl1 As DevExpress.XtraTab.XtraTabControl
    Friend WithEvents XtraTabPage1 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents XtraTabPage2 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents GroupControl4 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents SimpleButton3 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl9 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtHedefCariVtAdi As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl10 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtHedefMasterDb As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents GroupControl3 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents txtHedefSatisFiyNo As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents txtHedefAlisFiyNo As DevExpress.XtraEditors.ButtonEdit
    Friend WithEvents LabelControl12 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl11 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents SimpleButton4 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton2 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtHedefStokVtAdi As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents SimpleButton5 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton6 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents txtKaynakVtAdi As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl13 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtKaynakSatisfiyNo As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents txtKaynakAlisFiyNo As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents LabelControl14 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents SimpleButton7 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents XtraTabPage3 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents GroupControl5 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents SimpleButton1 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl15 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents txtHedefReceteVtAdi As DevExpress.XtraEditors.ComboBoxEdit
    Friend WithEvents SimpleButton8 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents LabelControl16 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents chcReceteAktarim As DevExpress.XtraEditors.ToggleSwitch
    Friend WithEvents PanelControl3 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents SeparatorControl1 As DevExpress.XtraEditors.SeparatorControl
    Friend WithEvents UserControl11 As UserControl1
    Friend WithEvents SimpleButton10 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents SimpleButton9 As DevExpress.XtraEditors.SimpleButton
    Friend WithEvents UserControl12 As UserControl1
    Friend WithEvents UserControl13 As UserControl1
    Friend WithEvents XtraTabPage4 As DevExpress.XtraTab.XtraTabPage
    Friend WithEvents UserControl14 As UserControl1
End Class
