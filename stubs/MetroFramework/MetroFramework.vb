' Stand-in for MetroFramework (MetroModernUI), which NuGet does not serve: only the members that
' WelroLix, PeldaRix and LandatorImageBoxLib use, on plain Windows Forms controls.

Namespace Forms
    Public Class MetroForm
        Inherits Form

        ''' <summary>
        ''' Whether the user can resize the window by its border.
        ''' </summary>
        Public Property Resizable As Boolean
            Get
                Return FormBorderStyle = Windows.Forms.FormBorderStyle.Sizable
            End Get
            Set(value As Boolean)
                FormBorderStyle = If(value, Windows.Forms.FormBorderStyle.Sizable, Windows.Forms.FormBorderStyle.FixedSingle)
            End Set
        End Property
    End Class
End Namespace

Namespace Controls
    Public Class MetroLabel
        Inherits Label
    End Class

    Public Class MetroUserControl
        Inherits UserControl
    End Class
End Namespace
