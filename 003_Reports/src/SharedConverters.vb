' Maps person IDs to display names for reports. GetNamelist reads every person, plus each
' ignore-flag label under ID 0, from the "jobs" database into a list of name/id pairs. The caller
' must store that list in lst before calling GetPersonName, which searches lst by ID.
Imports Prilefen.Dentex

Public Class SharedConverters
    Public Structure NameList
        Public Property Name() As String
        Public Property id() As Integer
    End Structure

    ''' <summary>
    ''' Shared by all callers and Nothing until assigned, so GetPersonName fails if it runs before
    ''' lst is filled.
    ''' </summary>
    Public Shared lst As IList(Of NameList)

    Public Shared Function GetPersonName1(ByVal PersonId As Integer) As String
        Return Prilefen.Dentex.BLL.DataTableHandling.GetCellValue(Prilefen.Dentex.BLL.DataTableHandling.GetListTable(), PersonId, Nothing)
    End Function

    Public Shared Function GetPersonName(ByVal PersonId As Integer) As String
        Dim result = From p In lst
                      Where p.id = PersonId
                      Select n = p.Name
        Dim name As String = result.FirstOrDefault()
        ' An unknown ID, or one whose name is empty, comes back as its number in text form, so 17
        ' returns "17".
        If String.IsNullOrEmpty(name) Then
            Return PersonId
        Else
            Return name
        End If
    End Function
    Public Shared Function GetNamelist() As Object


        Dim str As String = ""

        Dim result As List(Of NameList) = New List(Of NameList)

        ' Every IgnoreFlags row gets PersonID 0, so looking up 0 returns whichever of those rows
        ' comes first.
        str = "SELECT     Persons.PersonName,Persons.PersonID  from Persons  union all SELECT ignoref  as PersonName ,0 as PersonID FROM IgnoreFlags "

        Dim d As Prilefen.Dentex.DAL.GetSrv = New Prilefen.Dentex.DAL.GetSrv()


        Using cn As SqlClient.SqlConnection = New SqlClient.SqlConnection(d.GetConStr("jobs"))
            Dim com As SqlClient.SqlCommand = New SqlClient.SqlCommand(str, cn)
            Try

                cn.Open()
                Dim rd As IDataReader = com.ExecuteReader()
                Dim pname As String
                Dim pid As Object

                Do While rd.Read()
                    pname = Utilitys.Utility.GetString(rd.Item("PersonName"))
                    pid = rd.Item("PersonID")

                    Dim item As NameList = New NameList()

                    item.id = Utilitys.Utility.GetInt(pid)

                    item.Name = pname
                    result.Add(item)
                Loop

                rd.Close()


            Catch ex As SqlClient.SqlException
                ' Errors are reported but not rethrown, so the caller gets the rows read before
                ' the failure, which may be none.
                Utilitys.Utility.LogError(ex, 55, "")
                Prilefen.Dentex.UserInterface.MessageBox.ExceptionMsg(42, "Failed to check For safe Delete" & ex.Message, "")

            Catch ex As Exception
                Prilefen.Dentex.UserInterface.MessageBox.ExceptionMsg(42, "Failed to check For safe Delete" & ex.Message, "")
            Finally
                cn.Close()
            End Try
        End Using

        Return result
    End Function
End Class
