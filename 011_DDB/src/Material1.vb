' Plain data holder whose settable properties carry no logic, including both a Door1Id integer and
' a Door1 reference.
Imports System.Security.Cryptography
Imports MySql.Data.MySqlClient
Imports MySql.Data.Types

Public Class Material1

    Public Sub New()
    End Sub

    Public Property Id As Integer


    Public Property Mname As String


    Public Property Mdate As String


    Public Property Door1Id As Integer


    Public Property Mcontent As String


    ''' <summary>
    ''' Nullable, so an absent value stays distinct from zero.
    ''' </summary>
    Public Property Mnum As Nullable(Of Integer)


    Public Overridable Property Door1 As Door1

End Class
