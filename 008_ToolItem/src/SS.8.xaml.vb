Imports System.Windows.Controls

Partial Public Class SS
    Inherits UserControl

End Class
