Partial Public Class TmAdv
    Inherits System.Windows.Controls.UserControl

End Class
