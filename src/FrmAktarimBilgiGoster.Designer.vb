<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAktarimBilgiGoster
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
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.PrIlerleme = New DevExpress.XtraEditors.ProgressBarControl()
        Me.LabelControl5 = New DevExpress.XtraEditors.LabelControl()
        Me.lbAktarilanSayi = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl4 = New DevExpress.XtraEditors.LabelControl()
        Me.lbAktarilanModul = New DevExpress.XtraEditors.LabelControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.GroupControl2 = New DevExpress.XtraEditors.GroupControl()
        Me.listDurum = New DevExpress.XtraEditors.ListBoxControl()
        Me.PanelControl1 = New DevExpress.XtraEditors.PanelControl()
        Me.lbclose = New System.Windows.Forms.Label()
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.PrIlerleme.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl2.SuspendLayout()
        CType(Me.listDurum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelControl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.PrIlerleme)
        Me.GroupControl1.Controls.Add(Me.LabelControl5)
        Me.GroupControl1.Controls.Add(Me.lbAktarilanSayi)
        Me.GroupControl1.Controls.Add(Me.LabelControl4)
        Me.GroupControl1.Controls.Add(Me.lbAktarilanModul)
        Me.GroupControl1.Controls.Add(Me.LabelControl1)
        Me.GroupControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupControl1.Location = New System.Drawing.Point(0, 35)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(519, 119)
        Me.GroupControl1.TabIndex = 0
        Me.GroupControl1.Text = "Aktarım Bilgileri"
        '
        'PrIlerleme
        '
        Me.PrIlerleme.Location = New System.Drawing.Point(136, 82)
        Me.PrIlerleme.Name = "PrIlerleme"
        Me.PrIlerleme.Properties.ShowTitle = True
        Me.PrIlerleme.Size = New System.Drawing.Size(376, 18)
        Me.PrIlerleme.TabIndex = 4
        '
        'LabelControl5
        '
        Me.LabelControl5.Appearance.Font = New System.Drawing.Font("Tahoma", 10.25!)
        Me.LabelControl5.Appearance.Options.UseFont = True
        Me.LabelControl5.Location = New System.Drawing.Point(17, 82)
        Me.LabelControl5.Name = "LabelControl5"
        Me.LabelControl5.Size = New System.Drawing.Size(113, 17)
        Me.LabelControl5.TabIndex = 3
        Me.LabelControl5.Text = "Aktarım İlerlemesi :"
        '
        'lbAktarilanSayi
        '
        Me.lbAktarilanSayi.Appearance.Font = New System.Drawing.Font("Tahoma", 10.25!)
        Me.lbAktarilanSayi.Appearance.Options.UseFont = True
        Me.lbAktarilanSayi.Location = New System.Drawing.Point(136, 59)
        Me.lbAktarilanSayi.Name = "lbAktarilanSayi"
        Me.lbAktarilanSayi.Size = New System.Drawing.Size(88, 17)
        Me.lbAktarilanSayi.TabIndex = 1
        Me.lbAktarilanSayi.Text = "Aktarılan Sayısı"
        '
        'LabelControl4
        '
        Me.LabelControl4.Appearance.Font = New System.Drawing.Font("Tahoma", 10.25!)
        Me.LabelControl4.Appearance.Options.UseFont = True
        Me.LabelControl4.Location = New System.Drawing.Point(38, 59)
        Me.LabelControl4.Name = "LabelControl4"
        Me.LabelControl4.Size = New System.Drawing.Size(92, 17)
        Me.LabelControl4.TabIndex = 2
        Me.LabelControl4.Text = "Aktarım Sayısı :"
        '
        'lbAktarilanModul
        '
        Me.lbAktarilanModul.Appearance.Font = New System.Drawing.Font("Tahoma", 10.25!)
        Me.lbAktarilanModul.Appearance.Options.UseFont = True
        Me.lbAktarilanModul.Location = New System.Drawing.Point(136, 36)
        Me.lbAktarilanModul.Name = "lbAktarilanModul"
        Me.lbAktarilanModul.Size = New System.Drawing.Size(91, 17)
        Me.lbAktarilanModul.TabIndex = 0
        Me.lbAktarilanModul.Text = "Aktarılan Modül"
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.Font = New System.Drawing.Font("Tahoma", 10.25!)
        Me.LabelControl1.Appearance.Options.UseFont = True
        Me.LabelControl1.Location = New System.Drawing.Point(30, 36)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(100, 17)
        Me.LabelControl1.TabIndex = 0
        Me.LabelControl1.Text = "Aktarılan Modül :"
        '
        'GroupControl2
        '
        Me.GroupControl2.Controls.Add(Me.listDurum)
        Me.GroupControl2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupControl2.Location = New System.Drawing.Point(0, 154)
        Me.GroupControl2.Name = "GroupControl2"
        Me.GroupControl2.Size = New System.Drawing.Size(519, 488)
        Me.GroupControl2.TabIndex = 1
        Me.GroupControl2.Text = "Aktarım Durumu"
        '
        'listDurum
        '
        Me.listDurum.Dock = System.Windows.Forms.DockStyle.Fill
        Me.listDurum.Location = New System.Drawing.Point(2, 23)
        Me.listDurum.Name = "listDurum"
        Me.listDurum.Size = New System.Drawing.Size(515, 463)
        Me.listDurum.TabIndex = 0
        '
        'PanelControl1
        '
        Me.PanelControl1.AutoSize = True
        Me.PanelControl1.Controls.Add(Me.lbclose)
        Me.PanelControl1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelControl1.Location = New System.Drawing.Point(0, 0)
        Me.PanelControl1.Name = "PanelControl1"
        Me.PanelControl1.Size = New System.Drawing.Size(519, 35)
        Me.PanelControl1.TabIndex = 2
        '
        'lbclose
        '
        Me.lbclose.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.lbclose.Font = New System.Drawing.Font("Tahoma", 18.25!)
        Me.lbclose.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lbclose.Location = New System.Drawing.Point(489, 2)
        Me.lbclose.Name = "lbclose"
        Me.lbclose.Size = New System.Drawing.Size(28, 29)
        Me.lbclose.TabIndex = 2
        Me.lbclose.Text = "X"
        Me.lbclose.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lbclose.Visible = False
        '
        'FrmAktarimBilgiGoster
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(519, 642)
        Me.Controls.Add(Me.GroupControl2)
        Me.Controls.Add(Me.GroupControl1)
        Me.Controls.Add(Me.PanelControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmAktarimBilgiGoster"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Aktarim Bilgileri"
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        Me.GroupControl1.PerformLayout()
        CType(Me.PrIlerleme.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.GroupControl2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl2.ResumeLayout(False)
        CType(Me.listDurum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PanelControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelControl1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents PrIlerleme As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents LabelControl5 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbAktarilanSayi As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl4 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents lbAktarilanModul As DevExpress.XtraEditors.LabelControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents GroupControl2 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents listDurum As DevExpress.XtraEditors.ListBoxControl
    Friend WithEvents PanelControl1 As DevExpress.XtraEditors.PanelControl
    Friend WithEvents lbclose As Label
End Class
