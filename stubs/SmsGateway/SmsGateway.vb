' Stand-in for the SMS gateway that 004_SOLMENO's sSMS sends through, the HTTP server whose address is
' the settings' smsUrl. It answers only the requests of sSMS that reach it (those whose method, content type
' and address are not hidden texts), as sSMS reads the answers (a message sent: an empty answer; a balance: the
' number of messages left), and keeps each message it is sent; each one lowers the credit it started from.
Imports System.Collections.Specialized
Imports System.IO
Imports System.Net

Public Class Gateway
    Implements IDisposable

    ''' <summary>A message as the gateway received it.</summary>
    Public Class Sms
        Public Property Numbers As String
        Public Property Text As String
        Public Property Sender As String
        Public Property User As String
        Public Property Password As String
    End Class

    Private ReadOnly listener As New HttpListener()
    ''' <summary>The messages sent, in the order they came.</summary>
    Public ReadOnly Property Messages As New List(Of Sms)
    ''' <summary>The account's balance (messages left), as a balance request answers it.</summary>
    Public ReadOnly Property Balance As Integer

    ''' <summary>Serves at url (e.g. http://localhost:8090/) until disposed, with credit messages to send.</summary>
    Public Sub New(url As String, credit As Integer)
        Balance = credit
        listener.Prefixes.Add(url.TrimEnd("/"c) & "/")
        listener.Start()
        Task.Run(AddressOf Serve)
    End Sub

    Private Sub Serve()
        Do While listener.IsListening
            Dim ctx As HttpListenerContext
            Try
                ctx = listener.GetContext()
            Catch ex As Exception
                Return
            End Try
            Dim fields As New NameValueCollection(ctx.Request.QueryString)
            Dim body As String = ""
            If ctx.Request.HasEntityBody Then
                Using r As New StreamReader(ctx.Request.InputStream)
                    body = r.ReadToEnd()
                End Using
                fields.Add(Web.HttpUtility.ParseQueryString(body))
            End If
            Dim bytes = Text.Encoding.UTF8.GetBytes(Answer(ctx.Request.Url.AbsolutePath, fields))
            ctx.Response.OutputStream.Write(bytes, 0, bytes.Length)
            ctx.Response.Close()
        Loop
    End Sub

    ''' <summary>
    ''' /API/sendsms.php: a send when it names numbers, else the balance. /gateway_api/gateway_api.php:
    ''' method getpoints, the balance.
    ''' </summary>
    Private Function Answer(path As String, f As NameValueCollection) As String
        SyncLock Messages
            Select Case path.ToLowerInvariant()
                Case "/api/sendsms.php"
                    If f("numbers") Is Nothing Then Return CStr(Balance)
                    Messages.Add(New Sms With {.Numbers = f("numbers"), .Text = f("message"), .Sender = f("sender"), .User = f("username"), .Password = f("password")})
                    _Balance -= 1
                Case "/gateway_api/gateway_api.php"
                    If f("method") = "getpoints" Then Return CStr(Balance)
            End Select
            Return ""
        End SyncLock
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        listener.Close()
    End Sub
End Class

''' <summary>Runs the gateway at the address given (default http://localhost:8090/) with the credit given (default 100) and prints each message.</summary>
Public Module Program
    Public Sub Main(args As String())
        Dim url As String = If(args.Length > 0, args(0), "http://localhost:8090/")
        Using g As New Gateway(url, If(args.Length > 1, CInt(args(1)), 100))
            Console.WriteLine("SMS gateway stand-in at " & url & "; Enter ends it.")
            Console.ReadLine()
            For Each m In g.Messages
                Console.WriteLine(m.Numbers & vbTab & m.Text)
            Next
        End Using
    End Sub
End Module
