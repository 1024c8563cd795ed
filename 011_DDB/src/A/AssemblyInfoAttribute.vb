' Defines an attribute applied with one string argument, which its constructor accepts but never
' stores.
Imports DDB
Namespace Global.A
    Friend Class AssemblyInfoAttribute
        Inherits System.Attribute

        Public Sub New(str As String)
        End Sub

    End Class
End Namespace
