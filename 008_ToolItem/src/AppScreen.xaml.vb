Partial Public Class AppScreen

End Class
