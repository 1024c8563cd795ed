Partial Public Class SS
    Inherits System.Windows.Controls.UserControl

End Class
