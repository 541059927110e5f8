' Stand-in for the MetroFramework UI library, which NuGet does not serve here: only the types and
' members that the program's forms use, each working through the Windows Forms control it extends.

Public Enum MetroTileTextSize
    ''' <summary>
    ''' Only UseSelectable, TileImageAlign, ProgressBarStyle and TileTextFontSize reach the
    ''' underlying control; the other added properties are merely stored, so, unlike in
    ''' MetroFramework, setting them changes nothing on screen.
    ''' </summary>
    Tall
End Enum

Public NotInheritable Class MetroMessageBox
    Public Shared Function Show(owner As IWin32Window, text As String, caption As String, buttons As MessageBoxButtons, icon As MessageBoxIcon) As DialogResult
        Return MessageBox.Show(owner, text, caption, buttons, icon)
    End Function
End Class

Namespace Forms
    Public Class MetroForm
        Inherits Form
    End Class
End Namespace

Namespace Controls
    Public Class MetroButton
        Inherits Button
        Public Property UseSelectable As Boolean
            Get
                Return GetStyle(ControlStyles.Selectable)
            End Get
            Set(value As Boolean)
                SetStyle(ControlStyles.Selectable, value)
            End Set
        End Property
    End Class

    Public Class MetroLink
        Inherits MetroButton
        Public Property ImageSize As Integer
    End Class

    Public Class MetroTile
        Inherits MetroButton
        Public Property ActiveControl As Control
        Public Property TileImageAlign As ContentAlignment
            Get
                Return ImageAlign
            End Get
            Set(value As ContentAlignment)
                ImageAlign = value
            End Set
        End Property
        Public Property UseCustomBackColor As Boolean
        Private tileTextSize As MetroTileTextSize
        Public Property TileTextFontSize As MetroTileTextSize
            Get
                Return tileTextSize
            End Get
            Set(value As MetroTileTextSize)
                tileTextSize = value
                ' Any value gives 18 points, whereas MetroFramework sizes tile text by the value
                ' chosen.
                Font = New Font(Font.FontFamily, 18)
            End Set
        End Property
    End Class

    Public Class MetroLabel
        Inherits Label
        Public Sub New()
            Font = DefaultFont ' its own font, not the larger one of the tile it sits on
        End Sub
        Public Property UseCustomBackColor As Boolean
    End Class

    Public Class MetroCheckBox
        Inherits CheckBox
        Public Property UseSelectable As Boolean
            Get
                Return GetStyle(ControlStyles.Selectable)
            End Get
            Set(value As Boolean)
                SetStyle(ControlStyles.Selectable, value)
            End Set
        End Property
    End Class

    Public Class MetroProgressBar
        Inherits ProgressBar
        Public Property HideProgressText As Boolean
        Public Property TextAlign As ContentAlignment
        Public Property ProgressBarStyle As ProgressBarStyle
            Get
                Return Style
            End Get
            Set(value As ProgressBarStyle)
                Style = value
            End Set
        End Property
    End Class

    Public Class MetroProgressSpinner
        Inherits ProgressBar
        Public Sub New()
            Style = ProgressBarStyle.Marquee
        End Sub
        Public Property UseSelectable As Boolean
            Get
                Return GetStyle(ControlStyles.Selectable)
            End Get
            Set(value As Boolean)
                SetStyle(ControlStyles.Selectable, value)
            End Set
        End Property
    End Class
End Namespace
