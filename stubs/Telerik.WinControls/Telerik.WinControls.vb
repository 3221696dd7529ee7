' Stand-in for the Telerik WinControls UI suite, which is commercial and not served here. Each Rad
' control is the Windows Forms control it looks like; themes are names only and draw nothing.
Namespace Telerik.WinControls

    Public Class Theme
    End Class

    Public Class ThemeResolutionService
        Public Shared Property ApplicationThemeName As String
    End Class

    Public Class RadThemeManager
    End Class

    Public Class RootElement
        ''' <summary>
        ''' MinSize and ApplyShapeToControl are only stored here and change nothing on the control,
        ''' while in Telerik the root element's minimum size limits the control's size and
        ''' ApplyShapeToControl clips the control to the element's shape.
        ''' </summary>
        Public Property MinSize As Size
        Public Property ApplyShapeToControl As Boolean
    End Class

End Namespace

Namespace Telerik.WinControls.Themes

    Public Class TelerikMetroTouchTheme
    End Class

End Namespace

Namespace Telerik.WinControls.UI

    Public Class RadForm
        Inherits Form
        Implements ISupportInitialize
        Public Property ThemeName As String
        Public Property RootElement As New RootElement

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RadLabel
        Inherits Label
        Implements ISupportInitialize
        Public Property ThemeName As String

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RadButton
        Inherits Button
        Implements ISupportInitialize
        Public Property ThemeName As String

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class RadSpinEditor
        Inherits NumericUpDown
        Public Property ThemeName As String
        Public Property RootElement As New RootElement

        Public Property ShowBorder As Boolean
            Get
                Return BorderStyle <> BorderStyle.None
            End Get
            Set(value As Boolean)
                BorderStyle = If(value, BorderStyle.Fixed3D, BorderStyle.None)
            End Set
        End Property

        Public Property TextAlignment As HorizontalAlignment
            Get
                Return TextAlign
            End Get
            Set(value As HorizontalAlignment)
                TextAlign = value
            End Set
        End Property
    End Class

    Public Class RadContextMenu
        Inherits ContextMenuStrip

        Public Sub New()
        End Sub

        Public Sub New(container As IContainer)
            MyBase.New(container)
        End Sub
    End Class

    Public Class RadMenuItem
        Inherits ToolStripMenuItem

        Public Sub New(text As String)
            MyBase.New(text)
        End Sub
    End Class

    Public Class RadMenuHeaderItem
        Inherits ToolStripLabel

        Public Sub New(text As String)
            MyBase.New(text)
        End Sub
    End Class

End Namespace
