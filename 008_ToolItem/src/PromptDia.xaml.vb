Partial Public Class AppPromptDia

End Class
