' Stand-in for DevExpress (not served by any registry): the DevExpress.Utils and DevExpress.Data
' members that CallaRio's files call, over System.Windows.Forms.

Namespace DevExpress.Utils
    Public Enum ToolTipAnchor
        [Default]
    End Enum

    Public Class KeyShortcut
        Public Sub New(key As Keys)
        End Sub
    End Class

    ''' <summary>Font choice of a control; Changed lets the owner apply it.</summary>
    Public Class AppearanceObject
        Private _font As Font
        Public Event Changed As EventHandler
        Public ReadOnly Property Options As New AppearanceOptions

        Public Property Font As Font
            Get
                Return _font
            End Get
            Set(value As Font)
                _font = value
                RaiseEvent Changed(Me, EventArgs.Empty)
            End Set
        End Property
    End Class

    Public Class AppearanceOptions
        Public Property UseFont As Boolean
    End Class

    Public Class SerializableAppearanceObject
        Inherits AppearanceObject
    End Class
End Namespace

Namespace DevExpress.Data
    Public Class SelectionChangedEventArgs
        Inherits EventArgs
    End Class
End Namespace
