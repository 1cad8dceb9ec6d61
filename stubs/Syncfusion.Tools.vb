' Stand-in for Syncfusion's TabControlAdv and TabPageAdv (paid, not to be had here): Windows
' Forms' TabControl and TabPage, with the designer's looks accepted and ignored.
Namespace Syncfusion.Windows.Forms.Tools
    Public Enum TabSizeMode
        Normal
        Fixed
    End Enum

    Public Class TabControlAdv
        Inherits TabControl
        Implements System.ComponentModel.ISupportInitialize
        Public Property ActiveTabColor As Color
        Public Property InactiveTabColor As Color
        Public Property BeforeTouchSize As Size
        Public Shadows Property SizeMode As TabSizeMode
        Public Sub BeginInit() Implements System.ComponentModel.ISupportInitialize.BeginInit
        End Sub
        Public Sub EndInit() Implements System.ComponentModel.ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class TabPageAdv
        Inherits TabPage
        Public Property Image As Image
        Public Property ImageSize As Size
        Public Property ShowCloseButton As Boolean
        Public Property ThemesEnabled As Boolean
    End Class
End Namespace
