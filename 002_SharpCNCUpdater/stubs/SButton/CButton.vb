' Stand-in for the outside SButton.CButton control, which no registry serves: a flat Button whose
' colours come from its theme and theme colour.
Public Class CButton
    Inherits Button

    Public Enum Themes
        Light
    End Enum

    Private _ButtonTheme As Themes

    Public Sub New()
        FlatStyle = FlatStyle.Flat
    End Sub

    Public Property ButtonTheme As Themes
        Get
            Return _ButtonTheme
        End Get
        Set(ByVal value As Themes)
            _ButtonTheme = value
            ForeColor = Color.Black
        End Set
    End Property

    Public Property ThemeColor As Color
        Get
            Return BackColor
        End Get
        Set(ByVal value As Color)
            BackColor = value
        End Set
    End Property
End Class
