' Stand-in for the maker's fsButton library, which can't be had: a plain button that keeps the
' theme settings the designers give it.
Namespace fsButton

    Public Class fsButton
        Inherits Button

        Public Enum Themes
            office2007_blueish
            LunaTheme
        End Enum

        Public Property ButtonTheme() As Themes
        Public Property ThemeColor() As Color

    End Class

End Namespace
