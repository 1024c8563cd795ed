Imports System.IO
Imports DDB

' Tests that set Generals' state run apart from other classes that touch it.
<Collection("Generals state")>
Public Class CardTests
End Class
