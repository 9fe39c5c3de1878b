' Stand-in for DevExpress (not served by any registry): editor buttons, enums and repository items
' that CallaRio's designers call, over System.Windows.Forms.
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports DevExpress.Utils

Namespace DevExpress.Utils
    Public Class ImageOptions
        Public Property Image As Image
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Controls
    Public Enum ButtonPredefines
        Ellipsis
        Combo
        Search
    End Enum

    Public Enum TextEditStyles
        Standard
        DisableTextEditor
    End Enum

    Public Enum BorderStyles
        [Default]
        NoBorder
    End Enum

    Public Enum PaintStyles
        [Default]
        Light
    End Enum

    Public Class EditorButtonImageOptions
        Inherits ImageOptions
    End Class

    Public Class EditorButton
        Public Sub New()
            Me.New(ButtonPredefines.Ellipsis)
        End Sub

        Public Sub New(kind As ButtonPredefines)
            Me.Kind = kind
        End Sub

        Public Sub New(kind As ButtonPredefines, caption As String, width As Integer, enabled As Boolean, visible As Boolean, isLeft As Boolean,
                       imageOptions As EditorButtonImageOptions, shortcut As KeyShortcut, appearance As SerializableAppearanceObject,
                       appearanceHovered As SerializableAppearanceObject, appearancePressed As SerializableAppearanceObject,
                       appearanceDisabled As SerializableAppearanceObject, toolTip As String, tag As Object, superTip As Object,
                       toolTipAnchor As ToolTipAnchor)
            ' Every argument but kind is dropped in this stub, so caption, width, enabled,
            ' visible, image and tooltip have no effect, unlike DevExpress, which applies them to
            ' the button.
            Me.New(kind)
        End Sub

        Public Property Kind As ButtonPredefines
        Public Property Index As Integer
    End Class

    ''' <summary>The editor's buttons in order; each knows its index and the editor redraws them.</summary>
    Public Class EditorButtonCollection
        Inherits Collection(Of EditorButton)
        Private ReadOnly Owner As ButtonEdit

        Friend Sub New(owner As ButtonEdit)
            Me.Owner = owner
        End Sub

        Public Sub AddRange(buttons As EditorButton())
            For Each b In buttons
                Add(b)
            Next
        End Sub

        Protected Overrides Sub InsertItem(index As Integer, item As EditorButton)
            MyBase.InsertItem(index, item)
            For i = 0 To Count - 1
                Me(i).Index = i
            Next
            Owner.RefreshButtons()
        End Sub
    End Class

    Public Class ButtonPressedEventArgs
        Inherits EventArgs

        Public Sub New(button As EditorButton)
            Me.Button = button
        End Sub

        Public ReadOnly Property Button As EditorButton
    End Class
End Namespace

Namespace DevExpress.XtraEditors.Repository
    Public Class RepositoryItemTextEdit
        Implements ISupportInitialize

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RepositoryItemButtonEdit
        Inherits RepositoryItemTextEdit
        Private ReadOnly Owner As ButtonEdit
        Private _style As Controls.TextEditStyles

        Friend Sub New(owner As ButtonEdit)
            Me.Owner = owner
            Buttons = New Controls.EditorButtonCollection(owner)
        End Sub

        Public ReadOnly Property Buttons As Controls.EditorButtonCollection

        ''' <summary>With DisableTextEditor the user can only pick a value, not type one.</summary>
        Public Property TextEditStyle As Controls.TextEditStyles
            Get
                Return _style
            End Get
            Set(value As Controls.TextEditStyles)
                _style = value
                Owner.Box.ReadOnly = (value = Controls.TextEditStyles.DisableTextEditor)
            End Set
        End Property
    End Class

    Public Class RepositoryItemComboBox
        Inherits RepositoryItemButtonEdit
        Private ReadOnly Combo As ComboBoxEdit
        Private _nullText As String = ""

        Friend Sub New(owner As ComboBoxEdit)
            MyBase.New(owner)
            Combo = owner
        End Sub

        Public ReadOnly Property Items As New List(Of Object)

        Public Property NullText As String
            Get
                Return _nullText
            End Get
            Set(value As String)
                _nullText = value
                Combo.UpdateNullText()
            End Set
        End Property
    End Class

    Public Class RepositoryItemProgressBar
        Inherits RepositoryItemTextEdit
        Public Property [Step] As Integer = 10
        Public Property PercentView As Boolean
        Public Property Maximum As Integer = 100
        Public Property Minimum As Integer
        Public Property ShowTitle As Boolean
    End Class
End Namespace
