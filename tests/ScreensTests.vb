Public Class ScreensTests
End Class
