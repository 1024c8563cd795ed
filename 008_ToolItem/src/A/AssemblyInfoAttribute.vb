' Declares an attribute class whose single string argument its constructor ignores.
Imports ToolItem
Namespace Global.A
Friend Class AssemblyInfoAttribute
Inherits Attribute
Public Sub New(str As String)
End Sub
End Class
End Namespace
