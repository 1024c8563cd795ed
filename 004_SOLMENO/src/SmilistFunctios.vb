' Sends and fetches short clinic messages over a MySQL connection from GeneralModule, and does
' nothing unless the network status is Online. SendCustomerServiceMassage inserts one row built
' from the current patient, company, user and time. ReceiveSmiles reads the select results into
' SmilList records, and ReadSmilsOrFrowns formats them as text for OpenComment. Each method closes
' and disposes its own connection in Finally blocks, and errors are logged rather than rethrown.
Imports System.Data.SqlClient
Imports DDB
Imports MySql.Data.MySqlClient
Public Class SmilistFunctios

    Public Function SendCustomerServiceMassage(mMsg As String, mType As Integer) As Boolean

        ' The clinic id sent as @smclincid is 1 for primary care centers and 2 for any other
        ' clinic type.
        Dim mCompyID As Integer = 1
        If GeneralModule.ClinicType = ClinicTypes.PrimaryCareCenters Then
            mCompyID = 1
        Else
            mCompyID = 2
        End If

        ' When offline nothing is sent and the method still returns True, so True does not confirm
        ' delivery.
        If GeneralModule.Network_Status = Generals.NetworkStatus.Online Then
            Dim mConnection As MySqlConnection = GeneralModule.Open_SmilsConnection

            Try
                Using mComand As New MySqlCommand

                    UserAccount.FillMySqlCommand(mComand, 40)

                    mComand.Connection = mConnection
                    With mComand
                        .CommandText = sqlstr.ClinicSmiles_Insert
                        .CommandType = System.Data.CommandType.Text
                        .Parameters.AddWithValue("@pxid", GeneralModule.PatientID)
                        .Parameters.AddWithValue("@compid", general.UserCompnyID)
                        .Parameters.AddWithValue("@usid", Generals.usid)

                        .Parameters.AddWithValue("@pxcmplnt", CStr(DateTime.Now))
                        .Parameters.AddWithValue("@mMsg", mMsg)
                        .Parameters.AddWithValue("@smclincid", mCompyID)
                        .Parameters.AddWithValue("@mtype", mType)

                        Try
                            CloseConnection(mConnection)

                            Dim ROWS_IN_CASCADE = .ExecuteNonQuery()


                        Catch ex As Exception
                            ' Any execution error is logged with code 2300 and gives False; the
                            ' Finally still closes the connection.
                            TreshIt.Start_Losting(2300, PXErrmsg & FixNumerals(ex.Message))
                            Return False
                        Finally
                            If mConnection.State = ConnectionState.Open Then
                                mConnection.Close()
                            End If

                        End Try

                    End With
                End Using
            Finally
                If Not mConnection Is Nothing Then
                    mConnection.Dispose()
                End If
            End Try
        End If
        Return True

    End Function
    ''' <summary>
    ''' No return type is declared, so the method returns Object holding a List(Of SmilList);
    ''' ReadSmilsOrFrowns converts it back implicitly.
    ''' </summary>
    Public Function ReceiveSmiles()
        Dim mSmils As New List(Of SmilList)
        If GeneralModule.Network_Status = Generals.NetworkStatus.Online Then

            Dim mConnection As MySqlConnection = GeneralModule.Open_SmilsConnection

            Try
                Dim mSQLsilcts As String = sqlstr.ClinicSmiles_Select

                Try

                    CloseConnection(mConnection)
                    Using mComand As New MySqlCommand(mSQLsilcts, mConnection)

                        Using MyReader As MySqlDataReader = mComand.ExecuteReader()
                            While MyReader.Read()
                                ' The done column is read as text and then parsed by CBool, so
                                ' "True", "False" or numeric text are accepted. A DBNull in any
                                ' column makes CStr throw, which the handlers below catch.
                                mSmils.Add(New SmilList With {.sSer = CStr(MyReader(sqlstr.smCsmiles.m_sSer)),
                                           .sComp = CStr(MyReader(sqlstr.smCsmiles.m_sComp)),
                                    .sName = CStr(MyReader(sqlstr.smCsmiles.m_sName)),
                                               .sDate = CStr(MyReader(sqlstr.smCsmiles.m_sDate)),
                                               .mMsg = CStr(MyReader(sqlstr.smCsmiles.m_mMsg)),
                              .msndrcv = CStr(MyReader(sqlstr.smCsmiles.m_msndrcv)),
                                               .mDone = CBool(CStr(MyReader(sqlstr.smCsmiles.m_mDone))),
                              .mType = CStr(MyReader(sqlstr.smCsmiles.m_mType))})

                            End While
                            MyReader.Close()
                        End Using
                    End Using

                Catch ex As SqlException
                    LogIt.Log_Errors(ex, 100)

                Catch ex As Exception
                    ' After a logged error, the rows read before the failure are still returned.
                    ' Callers may therefore get a partial list, and they get an empty list when
                    ' offline.
                    TreshIt.Start_Losting(100, ex.Message)
                Finally
                    mConnection.Close()
                End Try
            Finally
                If Not mConnection Is Nothing Then
                    mConnection.Dispose()
                End If
            End Try
        End If
        Return mSmils
    End Function
    Public Sub ReadSmilsOrFrowns()
        Try
            Dim mSmils As List(Of SmilList) = ReceiveSmiles()
            Dim mtxt As String = ""
            For Each S In mSmils
                ' Each record becomes a line of the form serial, "   :   ", name; an empty list
                ' passes an empty string to OpenComment.
                mtxt += FixNumerals(S.sSer) & "   :   " & S.sName & vbCrLf
            Next
            OpenComment(mtxt)
        Catch ex As Exception
            TreshIt.Start_Losting(2415, "ReadSmilsOrFrowns")
        End Try
    End Sub
End Class
