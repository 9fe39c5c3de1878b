' Stand-in for DevExpress (not served by any registry): the DevExpress.XtraEditors and XtraTab
' controls that CallaRio's files call, over System.Windows.Forms.
Imports System.ComponentModel
Imports DevExpress.Utils
Imports DevExpress.XtraEditors.Controls
Imports DevExpress.XtraEditors.Repository

Namespace DevExpress.XtraEditors
    Public Enum ImageAlignToText
        None
        TopCenter
    End Enum

    Public Class XtraForm
        Inherits Form
    End Class

    Public Class PanelControl
        Inherits Panel
        Implements ISupportInitialize
        Private _border As BorderStyles

        Public Sub New()
            MyBase.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        End Sub

        Public Shadows Property BorderStyle As BorderStyles
            Get
                Return _border
            End Get
            Set(value As BorderStyles)
                _border = value
                MyBase.BorderStyle = If(value = BorderStyles.NoBorder, System.Windows.Forms.BorderStyle.None, System.Windows.Forms.BorderStyle.FixedSingle)
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>A panel with a caption band (text and image) above its children.</summary>
    Public Class GroupControl
        Inherits PanelControl
        Private _showCaption As Boolean = True

        Public Sub New()
            Padding = New Padding(2, 22, 2, 2)
        End Sub

        Public ReadOnly Property CaptionImageOptions As New ImageOptions

        Public Property ShowCaption As Boolean
            Get
                Return _showCaption
            End Get
            Set(value As Boolean)
                _showCaption = value
                Padding = New Padding(2, If(value, 22, 2), 2, 2)
                Invalidate()
            End Set
        End Property

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            MyBase.OnTextChanged(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaint(e)
            If Not _showCaption Then Return
            e.Graphics.FillRectangle(SystemBrushes.ControlLight, 0, 0, Width, 21)
            Dim x = 4
            If CaptionImageOptions.Image IsNot Nothing Then
                e.Graphics.DrawImage(CaptionImageOptions.Image, 4, 2, 16, 16)
                x = 24
            End If
            TextRenderer.DrawText(e.Graphics, Text, Font, New Point(x, 4), ForeColor)
        End Sub
    End Class

    Public Class LabelControl
        Inherits Label

        Public Sub New()
            AutoSize = True
            ' Only Appearance.Font is copied to the label here. ForeColor, BackColor and the other
            ' appearance settings go unused, unlike DevExpress, which applies them.
            AddHandler Appearance.Changed, Sub() If Appearance.Font IsNot Nothing Then Font = Appearance.Font
        End Sub

        Public ReadOnly Property Appearance As New AppearanceObject
    End Class

    Public Class SeparatorControl
        Inherits Control
        Implements ISupportInitialize

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            e.Graphics.DrawLine(SystemPens.ControlDark, 0, Height \ 2, Width, Height \ 2)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>
    ''' This stub keeps the CheckBox Checked state and has no IsOn property, unlike the DevExpress
    ''' ToggleSwitch, whose value is IsOn.
    ''' </summary>
    Public Class ToggleSwitch
        Inherits CheckBox
    End Class

    ''' <summary>A text box whose value is EditValue (the same as Text); every change raises
    ''' EditValueChanged, typed or set in code.</summary>
    <DefaultEvent("EditValueChanged")>
    Public Class TextEdit
        Inherits Control
        Friend ReadOnly Box As New TextBox With {.Dock = DockStyle.Fill}
        Protected Repository As RepositoryItemTextEdit

        Public Event EditValueChanged As EventHandler

        Public Sub New()
            Repository = New RepositoryItemTextEdit()
            Size = New Size(100, 20)
            Controls.Add(Box)
            AddHandler Box.TextChanged, Sub() OnEditValueChanged()
            AddHandler Box.KeyDown, Sub(s, e)
                                        If e.KeyCode = Keys.Enter AndAlso EnterMoveNextControl AndAlso Parent IsNot Nothing Then Parent.SelectNextControl(Me, True, True, True, True)
                                    End Sub
        End Sub

        Public ReadOnly Property Properties As RepositoryItemTextEdit
            Get
                Return Repository
            End Get
        End Property

        Public Property EnterMoveNextControl As Boolean

        Public Overrides Property Text As String
            Get
                Return If(Box?.Text, "")
            End Get
            Set(value As String)
                If Box IsNot Nothing Then Box.Text = If(value, "")
            End Set
        End Property

        Public Property EditValue As Object
            Get
                ' EditValue always comes back as the box's text here, so an assigned number or
                ' date returns as a string, and Nothing or DBNull returns as an empty string.
                ' DevExpress keeps the assigned object instead.
                Return Box.Text
            End Get
            Set(value As Object)
                Text = If(value Is Nothing OrElse IsDBNull(value), "", value.ToString())
            End Set
        End Property

        Protected Overridable Sub OnEditValueChanged()
            OnTextChanged(EventArgs.Empty)
            RaiseEvent EditValueChanged(Me, EventArgs.Empty)
        End Sub

        Public Shadows Function Focus() As Boolean
            Return Box.Focus()
        End Function
    End Class

    ''' <summary>A text editor with buttons at its right, in Properties.Buttons order; a click raises
    ''' ButtonClick with that button.</summary>
    Public Class ButtonEdit
        Inherits TextEdit
        Private ReadOnly ButtonPanel As New FlowLayoutPanel With {.Dock = DockStyle.Right, .AutoSize = True, .WrapContents = False, .Margin = Padding.Empty}

        Public Event ButtonClick(sender As Object, e As ButtonPressedEventArgs)

        Public Sub New()
            Repository = New RepositoryItemButtonEdit(Me)
            Controls.Add(ButtonPanel)
        End Sub

        Public Shadows ReadOnly Property Properties As RepositoryItemButtonEdit
            Get
                Return DirectCast(Repository, RepositoryItemButtonEdit)
            End Get
        End Property

        Friend Sub RefreshButtons()
            ButtonPanel.Controls.Clear()
            For Each b In Properties.Buttons
                Dim editorButton = b
                ' Captions come only from Kind here (v, ? or ...), so the button's own caption and
                ' image are ignored, unlike DevExpress.
                Dim caption = If(b.Kind = ButtonPredefines.Combo, "v", If(b.Kind = ButtonPredefines.Search, "?", "..."))
                Dim w As New Button With {.Text = caption, .Tag = b, .Width = 22, .Height = 20, .Margin = Padding.Empty}
                AddHandler w.Click, Sub() OnButtonPressed(editorButton)
                ButtonPanel.Controls.Add(w)
            Next
        End Sub

        Protected Overridable Sub OnButtonPressed(button As EditorButton)
            RaiseEvent ButtonClick(Me, New ButtonPressedEventArgs(button))
        End Sub
    End Class

    ''' <summary>A button editor whose value (Text, EditValue) is kept apart from its item list;
    ''' the Combo button opens the list and picking an item sets the value.</summary>
    Public Class ComboBoxEdit
        Inherits ButtonEdit
        Private ReadOnly NullLabel As New Label With {.Dock = DockStyle.Fill, .ForeColor = SystemColors.GrayText, .BackColor = SystemColors.Window, .Visible = False}

        Public Sub New()
            Repository = New RepositoryItemComboBox(Me)
            Controls.Add(NullLabel)
            AddHandler NullLabel.Click, Sub() ShowPopup()
            AddHandler Box.Click, Sub() If Box.ReadOnly Then ShowPopup()
        End Sub

        Public Shadows ReadOnly Property Properties As RepositoryItemComboBox
            Get
                Return DirectCast(Repository, RepositoryItemComboBox)
            End Get
        End Property

        Public Property SelectedIndex As Integer
            Get
                ' The index is found by comparing Text with the items, so items that are not
                ' strings never match, and SelectedIndex and SelectedItem give -1 and Nothing.
                ' DevExpress looks the edit value up among the items instead.
                Return Properties.Items.IndexOf(Text)
            End Get
            Set(value As Integer)
                Text = If(value < 0 OrElse value >= Properties.Items.Count, "", Properties.Items(value).ToString())
            End Set
        End Property

        Public Property SelectedItem As Object
            Get
                Dim i = SelectedIndex
                Return If(i < 0, Nothing, Properties.Items(i))
            End Get
            Set(value As Object)
                EditValue = value
            End Set
        End Property

        Protected Overrides Sub OnButtonPressed(button As EditorButton)
            If button.Kind = ButtonPredefines.Combo Then ShowPopup() Else MyBase.OnButtonPressed(button)
        End Sub

        Protected Overrides Sub OnEditValueChanged()
            UpdateNullText()
            MyBase.OnEditValueChanged()
        End Sub

        Friend Sub UpdateNullText()
            NullLabel.Text = Properties?.NullText
            Dim empty = Text = "" AndAlso NullLabel.Text <> ""
            NullLabel.Visible = empty
            If empty Then NullLabel.BringToFront()
        End Sub

        Private Sub ShowPopup()
            Dim menu As New ContextMenuStrip
            For Each item In Properties.Items
                Dim picked = item
                menu.Items.Add(item.ToString(), Nothing, Sub() EditValue = picked)
            Next
            menu.Show(Me, New Point(0, Height))
        End Sub
    End Class

    Public Class SimpleButton
        Inherits Button

        Public Sub New()
            ImageOptions = New SimpleButtonImageOptions(Me)
        End Sub

        Public ReadOnly Property ImageOptions As SimpleButtonImageOptions
        ''' <summary>
        ''' PaintStyle is stored but never used for drawing here, unlike DevExpress, where it
        ''' changes how the button is painted.
        ''' </summary>
        Public Property PaintStyle As PaintStyles
    End Class

    Public Class SimpleButtonImageOptions
        Private ReadOnly Owner As Button
        Private _align As ImageAlignToText

        Friend Sub New(owner As Button)
            Me.Owner = owner
        End Sub

        Public Property Image As Image
            Get
                Return Owner.Image
            End Get
            Set(value As Image)
                Owner.Image = value
            End Set
        End Property

        Public Property ImageToTextAlignment As ImageAlignToText
            Get
                Return _align
            End Get
            Set(value As ImageAlignToText)
                _align = value
                Owner.TextImageRelation = If(value = ImageAlignToText.TopCenter, TextImageRelation.ImageAboveText, TextImageRelation.ImageBeforeText)
            End Set
        End Property
    End Class

    ''' <summary>A bar that PerformStep moves by Step between Minimum and Maximum; its title (Text)
    ''' is the percent where PercentView is set.</summary>
    Public Class ProgressBarControl
        Inherits Control
        ''' <summary>
        ''' Position is private in this stub and only PerformStep moves it, unlike DevExpress, where
        ''' ProgressBarControl.Position can be read and set.
        ''' </summary>
        Private Position As Integer

        Public ReadOnly Property Properties As New RepositoryItemProgressBar

        Public Sub PerformStep()
            Position = Math.Max(Properties.Minimum, Math.Min(Properties.Maximum, Position + Properties.Step))
            Dim span = Properties.Maximum - Properties.Minimum
            Dim percent = If(span > 0, (Position - Properties.Minimum) * 100 \ span, 0)
            Text = If(Properties.PercentView, percent & "%", Position.ToString())
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim span = Properties.Maximum - Properties.Minimum
            Dim filled = If(span > 0, (Width - 2) * (Position - Properties.Minimum) \ span, 0)
            e.Graphics.FillRectangle(Brushes.SteelBlue, 1, 1, filled, Height - 2)
            e.Graphics.DrawRectangle(SystemPens.ControlDark, 0, 0, Width - 1, Height - 1)
            If Properties.ShowTitle Then TextRenderer.DrawText(e.Graphics, Text, Font, ClientRectangle, ForeColor)
        End Sub
    End Class

    Public Class ListBoxControl
        Inherits ListBox
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class
End Namespace

Namespace DevExpress.XtraTab
    Public Class XtraTabControl
        Inherits TabControl
        Implements ISupportInitialize

        Public Property SelectedTabPage As XtraTabPage
            Get
                Return TryCast(SelectedTab, XtraTabPage)
            End Get
            Set(value As XtraTabPage)
                If TabPages.Contains(value) Then SelectedTab = value
            End Set
        End Property

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class XtraTabPage
        Inherits TabPage
        ''' <summary>
        ''' The image is kept but not shown on the tab here, unlike DevExpress, which draws it in
        ''' the tab header.
        ''' </summary>
        Public ReadOnly Property ImageOptions As New ImageOptions
    End Class
End Namespace
