Imports System.Text

Partial Public Class sSMS

    ''' <summary>
    ''' Provider settings for every send and balance call. They are filled only by CheckAuthType and
    ''' read by the request builders, so any method that uses them needs CheckAuthType to have run
    ''' first on this instance. SendMessage, CheckBalance and SendMessageTest each call it.
    ''' </summary>
    Dim jw_user_name As String = ""
    Dim jw_user_pass As String = ""
    Dim jw_auth_type As String = ""
    Dim jw_company_salt As String = ""
    Dim jw_IsExpired As Boolean = False

    ''' <summary>
    ''' Shared event, so a handler receives the alert from every instance. CheckBalance raises it
    ''' once per call with the remaining-message count, including the 0 it reports on a failed or
    ''' offline check.
    ''' </summary>
    Public Shared Event AlertMsg(txt As String)
    Private _dbl As DDB.AppointmentsV
    ''' <summary>The appointments, made on first use.</summary>
    Private ReadOnly Property DBL As DDB.AppointmentsV
        Get
            If _dbl Is Nothing Then _dbl = New DDB.AppointmentsV
            Return _dbl
        End Get
    End Property
    ''' <summary>
    ''' Base for the log codes written below. Each call site adds its own offset, so +122 is logged
    ''' as 34122 and +168 as 34168, which keeps each failure point apart in SystemMessage.
    ''' </summary>
    Dim errorLocation As Integer = 34000

    ''' <summary>
    ''' Set again on each jw_sendmessage call from the message text, so these hold the encoding
    ''' choice of the last message sent by this instance and not a setting.
    ''' </summary>
    Dim isUnicode As Boolean = True
    Dim isEng As Boolean = False


    ''' <summary>
    ''' Sends through one of three handlers chosen by the configured auth type. Success means only
    ''' that the handler returned an empty string. An auth type matching no case leaves result
    ''' False, and the Object returned always holds a Boolean, which Send and Init_SMS_Message
    ''' convert back.
    ''' </summary>
    Public Function SendMessage(ByVal message As String, ByVal MobileNumbers As String) As Object
        Dim result As Boolean = False

        ' Refreshes the credential fields before the switch so the handlers never send with stale
        ' or missing settings.
        CheckAuthType()

        Dim type As String = jw_auth_type
        Select Case type
            Case "node_modules"
                ' The handler's Object result is turned into text with CStr. A handler that
                ' returns an empty reply, including one whose catch block ran, counts as sent
                ' here.
                If CStr(jw_sendmessage(message, MobileNumbers)) = "" Then
                    result = True
                End If
            Case "smsApril"
                If CStr(doo_SendMessage(message, MobileNumbers)) = "" Then
                    result = True
                End If
            Case "jameelonweb"
                If smsApril_SendMessage(message, MobileNumbers) = "" Then
                    result = True
                End If

        End Select
        Return result

    End Function
    ''' <summary>
    ''' Copies username, decrypted password, provider type, sender salt and expiry flag from
    ''' Connection.SystemInfo into the fields. It runs again on every call, so a change in settings
    ''' is picked up by the next send or balance check.
    ''' </summary>
    Private Sub CheckAuthType()
        jw_user_name = Connection.SystemInfo.Username
        ' The password is stored encrypted. It is decrypted with the stored key, using the 15
        ' characters of AppKey that start at index 3.
        jw_user_pass = Security.DecryptString(Connection.SystemInfo.CryptKey, Security.AppKey.Substring(3, 15), "ZRR")
        jw_auth_type = Connection.SystemInfo.sSMS_type
        jw_company_salt = Connection.SystemInfo.sSMS_salt
        jw_IsExpired = Connection.SystemInfo.IsExpired

    End Sub

    'Code for checking the balance
    Public Function CheckBalance()
        ' Returns True only when the provider reports at least 5 messages left. A reply of "12"
        ' becomes result 12, the alert shows 12, and the method returns True. A reply of "3"
        ' leaves result at 0 and returns False.
        Dim strResult As String = CStr(0)
        Dim result As Integer = 0

        ' With no internet, no request is made. The alert still fires with 0 and the method
        ' returns False.
        If Connection.NetworkStatus = DDB.Generals.NetworkStatus.InternetAvailable Then

            CheckAuthType()

            ' Or does not short-circuit, but every operand is a plain IsNullOrEmpty check, so
            ' evaluating all three has no side effect.
            If String.IsNullOrEmpty(jw_user_name) Or String.IsNullOrEmpty(jw_user_pass) Or String.IsNullOrEmpty(jw_auth_type) Then
                Connection.UserInterface.msgError(Connection.LanguageSys.GetMessage("لم يتم تحديد مزود خدمة الرسائل القصيرة (الإعدادات)"))
                result = 0
            Else
                ' Each case returns the balance as text. The first case returns "Exit" when
                ' credentials are missing and "It is not applicable" when its request fails.
                Select Case jw_auth_type
                    Case "node_modules"
                        strResult = jw_getpoints()
                    Case "smsApril"
                        strResult = doo_GetBalance(jw_user_name, jw_user_pass)
                    Case "jameelonweb"
                        strResult = jw_Balance(jw_user_name, jw_user_pass)
                End Select

                ' Checked from top to bottom. The "Exit" test must come before IsNumeric, and the
                ' numeric tests run only after IsNumeric passes, so CInt never sees text it cannot
                ' parse.
                If String.IsNullOrEmpty(strResult) Then
                    result = 0
                ElseIf strResult = "Exit" Then
                    Connection.SystemMessage.AddError(errorLocation + 71, "جاري الخروج من إدارة المستخدمين لتبديل مزود خدمة الرسائل القصيرة", "")
                    result = 0
                ElseIf Not IsNumeric(strResult) Then
                    result = 0
                ElseIf CInt(strResult) >= 5 Then
                    ' An implicit string-to-Integer conversion. Result is therefore either 0 or a
                    ' value of 5 or more, which is why the final test of greater than 4 works the
                    ' same as 5 or more.
                    result = strResult
                ElseIf CInt(strResult) = -1 Then
                    Connection.SystemMessage.AddError(errorLocation + 35, "لم يتم تحديد إعدادات مزود خدمة الرسائل(تحقق من عملية الإرسال)", "")
                ElseIf CInt(strResult) = -110 Then
                    ' Result is still 0 at this point, so the shown text always ends in 0.
                    Connection.UserInterface.msgError(Connection.LanguageSys.GetMessage("تعذر التعرف على قيمة الرصيد") & result.ToString)
                End If


            End If
        Else
            Connection.UserInterface.msgError(Connection.LanguageSys.GetMessage("تعذر استكمال عملية تحصيل الدفعة ، الاتصال بالشبكة منقطع"))
        End If

        RaiseEvent AlertMsg(Connection.LanguageSys.GetMessage("عدد الرسائل المتبقية لحسابك") & result.ToString)

        If result > 4 Then
            Return True
        Else
            Return False
        End If

    End Function

    'Function send for apriol com
    Public Function smsApril_SendMessage(ByVal Message, mobilenumber) As String

        Dim response As String = ""
        Dim Returnmessage As String = ""
        Dim mobileNo As String = ""

        ' GetMobileNo needs a non-null number of at least two characters, unless the number starts
        ' with "00" or "9".
        mobileNo = GetMobileNo(mobilenumber)

        ' The gateway is contacted only when the SMS switch in Settings is on. Otherwise the reply
        ' stays empty, which SendMessage reads as success.
        If SMS_Active() Then
            ' All credentials and the message go in the query string of a GET request. Each value
            ' passes through QueryValue so that an ampersand or space in a password or message
            ' cannot split a parameter.
            Dim ReqURl As String = Connection.SystemInfo.GatewayUrl & "/API/sendsms.php?username=" & QueryValue(jw_user_name) & "&password=" & QueryValue(jw_user_pass) & "&numbers=" & QueryValue(mobileNo) & "&message=" & QueryValue(CStr(Message)) & "&sender=" & "Prilefen&unicode=E&return=json"

            Dim webClient As New System.Net.WebClient

            Try
                response = webClient.DownloadString(ReqURl)

            Catch ex As Exception
                ' Logged as 34122. Returnmessage is never assigned in this method, so only the
                ' response and the exception text carry information.
                Connection.SystemMessage.AddError(errorLocation + 122, "Response=" & response & vbCrLf & "returnMessage=" & Returnmessage & vbCrLf & ex.ToString, "")
            End Try
        End If

        Return response

    End Function

    ''' <summary>
    ''' Null and empty give an empty string. Anything else is percent-encoded, so "a b&amp;c"
    ''' becomes "a%20b%26c". The output is plain ASCII, which the POST builders rely on when they
    ''' set ContentLength from the character count.
    ''' </summary>
    Private Shared Function QueryValue(ByVal value As String) As String
        If String.IsNullOrEmpty(value) Then
            Return ""
        End If
        Return Uri.EscapeDataString(value)
    End Function

    ''' <summary>
    ''' Normalises a number by its prefix, in branch order. "0096650…" is kept as is. "966501234567"
    ''' drops its first character. "0501234567" becomes "00966" followed by "501234567". Any other
    ''' number is returned unchanged.
    ''' </summary>
    Private Function GetMobileNo(ByVal str As String) As String
        Dim textMobile As String
        If str.StartsWith("00") Then
            textMobile = str
        ElseIf str.StartsWith("9") Then
            textMobile = str.Substring(1)
        ElseIf str.Substring(0, 2) = "05" Then
            textMobile = "00966" & str.Substring(1)
        ElseIf str.StartsWith("05") Then
            textMobile = str.Substring(2)
        Else
            textMobile = str
        End If
        Return textMobile
    End Function

    ''' <summary>
    ''' Asks for the balance by calling sendsms.php with only the credentials and returns the raw
    ''' reply body. On any exception the reply is empty, which CheckBalance turns into 0.
    ''' </summary>
    Private Function jw_Balance(ByVal userName As String, ByVal password As String) As String

        Dim response As String = ""
        Dim sendURL As String = Connection.SystemInfo.GatewayUrl & "/API/sendsms.php?username=" & QueryValue(userName) & "&password=" & QueryValue(password)

        Try
            response = New System.Net.WebClient().DownloadString(sendURL)

        Catch ex As Exception
            Connection.SystemMessage.AddError(errorLocation + 122, "response=" & response & vbCrLf & "Returnmessage=" & ex.ToString, "")
        End Try
        Return response

    End Function

    ''' <summary>
    ''' Turns a numeric status code from the provider's reply into readable text. Codes 1, 5 and
    ''' anything unknown go through LanguageSys. The rest are fixed Arabic strings. SendMessageTest
    ''' uses this for the third provider case.
    ''' </summary>
    Private Function fn_GetSmsstatus(Receiver As String) As String

        Dim Rec_status As String = ""

        Select Case Receiver
            Case "1"
                Rec_status = Connection.LanguageSys.GetMessage("S2")
            Case "2"
                Rec_status = "الرسالة في قائمة الانتظار"
            Case "3"
                Rec_status = "الرسالة في طور الإرسال"
            Case "4"
                Rec_status = "تم تسليم الرسالة"
            Case "5"
                Rec_status = Connection.LanguageSys.GetMessage("معرف الرسالة الغير صحيحة")
            Case "6"
                Rec_status = "رسالة مكررة"
            Case "7"
                Rec_status = "الحقل الأجباري غير مكتمل"
            Case "8"
                Rec_status = "المستخدم غير موجود"
            Case "9"
                Rec_status = "رقم الجوال غير مفعل"
            Case "10"
                Rec_status = "اسم المرسل غير مفعل"
            Case "11"
                Rec_status = "الرسالة منتهية الصلاحية"
            Case "12"
                Rec_status = "الرصيد غير كافي لإرسال الرسالة"
            Case "13"
                Rec_status = "الحساب موقف بواسطة المدير العام أو منتهي الاشتراك"
            Case "14"
                Rec_status = "الراسلون المحظورون"
            Case Else
                Rec_status = Connection.LanguageSys.GetMessage("S14")

        End Select
        Return Rec_status
    End Function

    ''' <summary>
    ''' Gets the balance for the first provider case. The special texts it returns, "Exit", "It is
    ''' not applicable" and "0", are all read by CheckBalance as no usable balance.
    ''' </summary>
    Public Function jw_getpoints() As Object
        Dim MsgResults As String = ""

        If String.IsNullOrEmpty(jw_user_name) Or String.IsNullOrEmpty(jw_user_pass) Then
            ' "Exit" means the credentials were never set. CheckBalance logs it as a provider
            ' switch and reports 0.
            MsgResults = "Exit"
        Else
            Dim jw_BaseUrl As String = ""
            Dim jw_fullUrl As String = ""
            jw_BaseUrl = Connection.SystemInfo.GatewayUrl & "/gateway_api/gateway_api.php?method=getpoints&"
            jw_fullUrl = jw_BaseUrl + "user=" + QueryValue(jw_user_name) + "&pass=" + QueryValue(jw_user_pass)

            Try
                Dim jw_request As Net.HttpWebRequest = Net.WebRequest.Create(jw_fullUrl)
                Dim jw_response As Net.HttpWebResponse = jw_request.GetResponse()
                'Read the response into a StreamReader object.
                Dim jw_stream As System.IO.StreamReader = New System.IO.StreamReader(jw_response.GetResponseStream())

                ' The body is URL-decoded before it is returned so that CheckBalance's IsNumeric
                ' test sees plain digits.
                MsgResults = System.Web.HttpUtility.UrlDecode(jw_stream.ReadToEnd())
                jw_stream.Close()
                jw_response.Close()
            Catch
                ' Every failure, from DNS to an HTTP error status, is reduced to this one
                ' non-numeric text.
                MsgResults = "It is not applicable"
            End Try
        End If

        ' A reply saying no connection is logged as 34098 and replaced by "0", so a login problem
        ' reads as an empty balance and not as an error.
        If (MsgResults.IndexOf("No connection") > -1) Then
            Connection.SystemMessage.AddError(errorLocation + 98, "لم يتم تسجيل الدخول بانتظام" & MsgResults, "")
            MsgResults = "0"
        End If

        Return MsgResults
    End Function

    ''' <summary>
    ''' Reads the gateway reply and splits it on commas. Nothing is returned or stored, and any
    ''' exception is caught and dropped.
    ''' </summary>
    Protected Sub jw_getSenderNames()

        Dim res As String = ""
        Dim name As String = ""
        Dim splitted As String
        Dim seperator As Char = ","c

        Dim jw_BaseUrl = Connection.SystemInfo.GatewayUrl & "/gateway_api/gateway_api.php?method="

        Dim jw_fullUrl As String = jw_BaseUrl + "" + QueryValue(name) + "&user=" + QueryValue(jw_user_name) + "&pass=" + QueryValue(jw_user_pass)

        Try
            Dim jw_request As Net.HttpWebRequest = Net.WebRequest.Create(jw_fullUrl)
            Dim jw_response As Net.HttpWebResponse = jw_request.GetResponse()
            'Read the response into a StreamReader object.
            Dim jw_stream As System.IO.StreamReader = New System.IO.StreamReader(jw_response.GetResponseStream())

            res = jw_stream.ReadToEnd()
            jw_stream.Close()

            For Each splitted In res.Split(seperator)
                If splitted.StartsWith("<code>1</code>") Then
                End If
            Next

        Catch expert As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Posts the message to the gateway of the first provider case. It returns the first line of
    ''' the reply, or an empty string when the request throws before a reply is read.
    ''' </summary>
    Protected Function jw_sendmessage(ByVal Message As String, ByVal RECIEVER As String) As Object
        Dim response As String = ""

        Dim Returnmessage As String = ""

        Dim jw_BaseUrl As String = Connection.SystemInfo.GatewayUrl & "/gateway_api/gateway_api.php?method=sendmessage"

        ' ConatinArabicString returns an Integer, which becomes True for 1 and False for 0.
        isUnicode = ConatinArabicString(Message)
        isEng = Not isUnicode

        Dim encodingType As String = "E"

        If (isEng) Then
            encodingType = "E"
        Else
            If (isUnicode) Then
                encodingType = "U"
                ' The Unicode path sends the text as hex, four digits per UTF-16 character from
                ' Convert, and the encoding flag "U" tells the gateway to expect that.
                Message = Convert(Message)
            End If
        End If

        ' The body is UTF-8 encoded below, and ContentLength is taken from the byte count so that
        ' it stays right for any text.
        Dim jw_postData As String = "&user=" + QueryValue(jw_user_name) + "&pass=" + QueryValue(jw_user_pass) + "&numbers=" + QueryValue(RECIEVER) + "&encoding=" + encodingType + "&message=" + QueryValue(Message) + "&sender=" + QueryValue(jw_company_salt)

        Try
            Dim jw_request As Net.HttpWebRequest = Net.WebRequest.Create(jw_BaseUrl)
            jw_request.Method = ""
            Dim byteArray As Byte() = Encoding.UTF8.GetBytes(jw_postData)
            jw_request.ContentType = ""
            jw_request.ContentLength = byteArray.Length
            Dim dataStream As System.IO.Stream = jw_request.GetRequestStream()
            dataStream.Write(byteArray, 0, byteArray.Length)
            dataStream.Close()
            dataStream = jw_request.GetResponse().GetResponseStream()
            'Read the response into a StreamReader object.
            Dim jw_stream As System.IO.StreamReader = New System.IO.StreamReader(dataStream)

            ' Only the first line is read, so GetMo compares one status code and no trailing
            ' lines.
            response = jw_stream.ReadLine()
            jw_stream.Close()
            dataStream.Close()
            Returnmessage = GetMo(response)

        Catch ex As Exception
            Connection.SystemMessage.AddError(errorLocation + 168, "response=" & response & vbCrLf & "Returnmessage=" & Returnmessage & vbCrLf & ex.ToString, "")
        End Try
        ' Logged as 34168 on every call, success included, after the catch block has already
        ' logged any failure under the same code.
        Connection.SystemMessage.AddError(errorLocation + 168, "response=" & response & vbCrLf & "Returnmessage=" & Returnmessage, "")

        ' The mapped text is shown for every reply except "Exit", so the user also sees a message
        ' box after a successful send.
        If response <> "Exit" Then
            Connection.UserInterface.msgError(Returnmessage)
        End If

        Return response
    End Function

    ''' <summary>
    ''' Maps the first-line reply codes of jw_sendmessage, "1.1" to "1.6" and "Exit", to localised
    ''' text. Any other reply gives the generic text for key "S14".
    ''' </summary>
    Private Function GetMo(_mo As String) As Object
        Dim MsgResults As String = ""
        Select Case _mo
            Case "Exit"
                MsgResults = Connection.LanguageSys.GetMessage("تم فشل الاتصال")
            Case "1.1"
                MsgResults = Connection.LanguageSys.GetMessage("خطأ في عنوان الاتصال")
            Case "1.2"
                MsgResults = Connection.LanguageSys.GetMessage("رقم الجوال غير صحيح")
            Case "1.3"
                MsgResults = Connection.LanguageSys.GetMessage("الرسالة أكثر من 1000 رمز")
            Case "1.4"
                MsgResults = Connection.LanguageSys.GetMessage("يوجد رمز غير مسموح به في نص الرسالة")
            Case "1.5"
                MsgResults = Connection.LanguageSys.GetMessage("اللغة غير مدعومة")
            Case "1.6"
                MsgResults = Connection.LanguageSys.GetMessage("طريقة التشفير غير صحيحة")
            Case Else
                MsgResults = Connection.LanguageSys.GetMessage("S14")
        End Select
        Return MsgResults
    End Function

    ''' <summary>
    ''' Concatenates the hex form of each character. Because it joins strings in a loop, the cost
    ''' grows with the square of the message length.
    ''' </summary>
    Private Function Convert(ByVal text As String) As String
        Dim result As String = String.Empty
        Dim i As Integer = 0
        While i < text.Length
            result = result & ConvertChar(CChar(text.Substring(i, 1)))
            i += 1
        End While
        Return result
    End Function

    ''' <summary>
    ''' Encoding.Unicode is little-endian UTF-16, so bytes(1) is the high byte and bytes(0) the low
    ''' byte. For the Arabic letter U+0628 the bytes are &amp;H28 and &amp;H06, and Hex(bytes(1))
    ''' gives "6".
    ''' </summary>
    Private Function ConvertChar(ByVal c As Char) As String
        Dim bytes As Byte() = Encoding.Unicode.GetBytes(CStr(c))
        Dim hexText As String = Hex(bytes(1))
        Return PadHex(hexText & bytes(0).ToString(""))
    End Function

    ''' <summary>
    ''' Only lengths 1 to 4 get a value. Text of any other length returns String.Empty, so that
    ''' character drops out of the message.
    ''' </summary>
    Private Function PadHex(ByVal hexText As String) As String
        Dim result As String = String.Empty
        Select Case hexText.Length
            Case 1
                result = "" & hexText
            Case 2
                result = "" & hexText
            Case 3
                result = "" & hexText
            Case 4
                result = hexText
        End Select
        Return result
    End Function

    ''' <summary>
    ''' Returns 1 as soon as any character of text is found in arabicChars, and 0 otherwise,
    ''' including for empty text. jw_sendmessage decides between "E" and "U" encoding from this
    ''' value.
    ''' </summary>
    Private Function ConatinArabicString(ByVal text As String) As Integer
        Dim arabicChars As String = ""
        Dim i As Integer = 0
        While i < text.Length
            If arabicChars.IndexOf(text.ElementAt(i)) <> -1 Then
                Return 1
            End If
            i += 1
        End While
        Return 0
    End Function

    ''' <summary>
    ''' The Boolean form of the same search, used by doo_SendMessage to choose its send path.
    ''' </summary>
    Private Function ContainsArabic(ByVal text As String) As Boolean
        Dim arabicChars As String = ""
        For i As Integer = 0 To text.Length - 1
            If arabicChars.IndexOf(text.Substring(i, 1)) <> -1 Then
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' Picks the Unicode or plain path and returns the raw provider reply as text, which
    ''' SendMessage compares with an empty string.
    ''' </summary>
    Protected Function doo_SendMessage(ByVal txtMessage As String, ByVal txtNumbers As String) As Object
        Dim result As String = ""
        If ContainsArabic(txtMessage) Then
            result = CStr(doo_SendUnicodeMessage(txtMessage, txtNumbers))
        Else
            result = CStr(doo_SendPlainMessage(txtMessage, txtNumbers))
        End If
        Return result
    End Function

    Private Function doo_SendPlainMessage(ByVal message As String, ByVal numbers As String) As Object
        ' This path hex-encodes the message with ToUnicodeHex too, so both paths post the same
        ' kind of body.
        Dim response As String = dooSendMessage(jw_user_name, jw_user_pass, ToUnicodeHex(message), jw_company_salt, numbers)
        ' ReturnMO is called for its log entry, 34347. The raw response, not the mapped status, is
        ' what goes back to the caller.
        Dim status As Object = ReturnMO(response)
        Return response
    End Function

    Private Function doo_SendUnicodeMessage(ByVal message As String, ByVal numbers As String) As Object
        Dim response As String = dooSendMessage(jw_user_name, jw_user_pass, ToUnicodeHex(message), jw_company_salt, numbers)
        Dim status As Object = ReturnMO(response)
        Return response
    End Function

    ''' <summary>
    ''' Posts ASCII form data and returns the whole reply body. It has no Try block, so a network or
    ''' HTTP failure raises an exception to the caller. SendMessage does not catch it, while
    ''' SendMessageTest and the reminder loop do.
    ''' </summary>
    Public Function dooSendMessage(ByVal username As String, ByVal password As String, ByVal msg As String, ByVal sender As String, ByVal numbers As String) As String
        Dim request As Net.HttpWebRequest = Net.WebRequest.Create("")
        request.Method = ""
        request.ContentType = ""
        Dim postData As String = "" & QueryValue(username) & "&pass=" & QueryValue(password) & "" & QueryValue(numbers) & "&sender=" & QueryValue(sender) & "" & QueryValue(msg) & ""
        ' The character count equals the byte count only because every variable part has gone
        ' through QueryValue, whose output is ASCII.
        request.ContentLength = postData.Length
        Dim writer As New System.IO.StreamWriter(request.GetRequestStream(), Encoding.ASCII)
        writer.Write(postData)
        writer.Close()
        Dim reader As New System.IO.StreamReader(request.GetResponse().GetResponseStream())
        Dim result As String = reader.ReadToEnd()
        reader.Close()
        Return result
    End Function

    ''' <summary>
    ''' Turns a send reply into readable text. Unknown replies are URL-decoded and appended after a
    ''' prefix so that the raw server text still reaches the log.
    ''' </summary>
    Private Function ReturnMO(mo As String) As Object
        Dim MsgResults As String = ""
        Select Case mo
            Case "Exit"
                MsgResults = Connection.LanguageSys.GetMessage("S2")
            Case "No connection"
                MsgResults = Connection.LanguageSys.GetMessage("S2")
            Case "1."
                MsgResults = Connection.LanguageSys.GetMessage("لا يوجد رصيد")
            Case "1.1"
                MsgResults = Connection.LanguageSys.GetMessage("خطأ في عنوان الاتصال / كود شركتك")
            Case "1.2"
                MsgResults = Connection.LanguageSys.GetMessage("رقم الجوال غير صحيح")
            Case "1.3"
                MsgResults = Connection.LanguageSys.GetMessage("الرسالة أكثر من 1000 رمز")
            Case "1.4"
                MsgResults = Connection.LanguageSys.GetMessage("يوجد رمز غير مسموح به في نص الرسالة")
            Case "1.5"
                MsgResults = Connection.LanguageSys.GetMessage("اللغة غير مدعومة")
            Case "1.6"
                MsgResults = Connection.LanguageSys.GetMessage("طريقة التشفير غير صحيحة")
            Case "1.7"
                MsgResults = Connection.LanguageSys.GetMessage("طريقة غير صحيحة")
            Case Else
                MsgResults = Connection.LanguageSys.GetMessage("Respone from server : ") & System.Web.HttpUtility.UrlDecode(mo)
        End Select

        ' Logged as 34347 for every reply, successful ones included.
        Connection.SystemMessage.AddError(errorLocation + 347, "Returnmessage=" & System.Web.HttpUtility.UrlDecode(mo) & vbCrLf & "MoResult=" & MsgResults, "")

        Return MsgResults
    End Function

    ''' <summary>
    ''' Posts the credentials and returns the raw reply, which CheckBalance parses as a number. The
    ''' status set below goes only into the log entry 34376, and a failed request raises an
    ''' exception to CheckBalance.
    ''' </summary>
    Private Function doo_GetBalance(ByVal userName As String, ByVal password As String) As Object
        Dim request As Net.HttpWebRequest = Net.WebRequest.Create("")
        request.Method = ""
        request.ContentType = ""
        Dim postData As String = "" & QueryValue(userName) & "&pass=" & QueryValue(password)
        request.ContentLength = postData.Length
        Dim writer As New System.IO.StreamWriter(request.GetRequestStream(), Encoding.ASCII)
        writer.Write(postData)
        writer.Close()
        Dim reader As New System.IO.StreamReader(request.GetResponse().GetResponseStream())
        Dim response As String = reader.ReadToEnd()
        reader.Close()

        Dim status As String = ""
        Select Case response
            Case ""
                status = ""
            Case "No connection"
                status = "رقم الجوال غير صحيح"
        End Select

        Connection.SystemMessage.AddError(errorLocation + 376, "" & response & vbCrLf & "Returnmessage=" & status, "")
        Return response
    End Function

    ''' <summary>
    ''' The same per-character hex encoding as Convert, used by the doo_ send paths. The same
    ''' String.Empty result applies to characters whose hex form is not 1 to 4 characters long.
    ''' </summary>
    Private Function ToUnicodeHex(ByVal text As String) As String
        Dim result As String = String.Empty
        For i As Integer = 0 To text.Length - 1
            result = result & CharToHex(CChar(text.Substring(i, 1)))
        Next
        Return result
    End Function

    ''' <summary>
    ''' High byte through Hex, then the low byte, as in ConvertChar.
    ''' </summary>
    Private Function CharToHex(ByVal c As Char) As String
        Dim bytes As Byte() = Encoding.Unicode.GetBytes(CStr(c))
        Dim hexText As String = Hex(bytes(1))
        Return PadHexCode(hexText & bytes(0).ToString(""))
    End Function

    Private Function PadHexCode(ByVal hexText As String) As String
        Dim result As String = String.Empty
        Select Case hexText.Length
            Case 1
                result = "" & hexText
            Case 2
                result = "" & hexText
            Case 3
                result = "" & hexText
            Case 4
                result = hexText
        End Select
        Return result
    End Function

    ''' <summary>
    ''' Both request types post username, password and sender. The reply is logged as 34413 together
    ''' with a status, and the raw reply is returned. Exceptions from the request are not caught
    ''' here.
    ''' </summary>
    Private Function doo_SenderRequest(ByVal requestType As Integer, ByVal userName As String, ByVal password As String, ByVal sender As String) As Object
        Dim postData As String = ""
        Dim request As Net.HttpWebRequest = Net.WebRequest.Create("")
        request.Method = ""
        request.ContentType = ""
        If requestType = 1 Then
            postData = "" & QueryValue(userName) & "&pass=" & QueryValue(password) & "&sender=" & QueryValue(sender) & ""
        Else
            postData = "" & QueryValue(userName) & "&pass=" & QueryValue(password) & "&sender=" & QueryValue(sender) & ""
        End If
        request.ContentLength = postData.Length
        Dim writer As New System.IO.StreamWriter(request.GetRequestStream(), Encoding.ASCII)
        writer.Write(postData)
        writer.Close()
        Dim reader As New System.IO.StreamReader(request.GetResponse().GetResponseStream())
        Dim response As String = reader.ReadToEnd()
        reader.Close()

        Dim status As String = ""
        Select Case response
            Case ""
                status = ""
            Case "No connection"
                status = ""
            Case "1."
                status = ""
            Case "1.1"
                status = ""
            Case "1.2"
                status = ""
            Case "1.3"
                status = ""
            Case ""
                status = ""
            Case Else
                status = "" & response
        End Select

        Connection.SystemMessage.AddError(errorLocation + 413, "لم يتم تسجيل الدخول بانتظام" & response & vbCrLf & "Returnmessage=" & status, "")
        Return response
    End Function

    ''' <summary>
    ''' Sends one message straight away and returns readable status text instead of a Boolean, with
    ''' each provider's reply going through its own mapper. Any exception is logged as 34529, and
    ''' result is returned as it stood at that point.
    ''' </summary>
    Public Function SendMessageTest(ByVal message As String, ByVal mobile As String) As String
        Dim result As String = ""
        Dim response As String = ""
        Try
            CheckAuthType()
            ' Missing settings skip every send, and the initial result is returned.
            If String.IsNullOrEmpty(jw_user_name) Or String.IsNullOrEmpty(jw_user_pass) Or String.IsNullOrEmpty(jw_auth_type) Then
                result = ""
            ElseIf jw_auth_type = "node_modules" Then
                response = CStr(jw_sendmessage("", mobile))
                result = CStr(GetMo(response))
            ElseIf jw_auth_type = "smsApril" Then
                response = CStr(doo_SendMessage("", mobile))
                result = CStr(ReturnMO(response))
            ElseIf jw_auth_type = "jameelonweb" Then
                response = smsApril_SendMessage(message, mobile)
                result = fn_GetSmsstatus(response)
            End If
        Catch ex As Exception
            Connection.SystemMessage.AddError(errorLocation + 529, ex.ToString, "")
        End Try
        Return result
    End Function

    ''' <summary>
    ''' Turns the stored reminder-lead setting into an amount and a unit. For example, setting 1
    ''' gives 30 hours, 5 gives 3 days, 10 gives 2 months, and any value not listed gives 1 month.
    ''' It then sends reminders for appointments that far ahead.
    ''' </summary>
    Public Sub SendSMSByPeriod(ByVal trgt As Integer, Optional Multi As Boolean = False)
        Dim period As Integer = 0
        Dim perUnit As String = "يوم"
        ' Nullable. A missing setting matches none of the numbered tests, so it falls through to
        ' the 1 month default.
        Dim _Day As Integer? = Connection.SystemInfo.Get_Day_Date

        If (_Day = -1) Then
            period = 10
            perUnit = "ساعة"
        ElseIf _Day = 0 Then
            period = 15
            perUnit = "ساعة"
        ElseIf _Day = 1 Then
            period = 30
            perUnit = "ساعة"
        ElseIf _Day = 2 Then
            period = 45
            perUnit = "ساعة"
        Else
            Select Case _Day
                Case 3
                    period = 1
                    perUnit = "يوم"
                Case 4
                    period = 2
                    perUnit = "يوم"
                Case 5
                    period = 3
                    perUnit = "يوم"
                Case 6
                    period = 6
                    perUnit = "يوم"
                Case 7
                    period = 8
                    perUnit = "يوم"
                Case 8
                    period = 12
                    perUnit = "يوم"
                Case 9
                    period = 1
                    perUnit = "شهر"
                Case 10
                    period = 2
                    perUnit = "شهر"
                Case 11
                    period = 3
                    perUnit = "شهر"
                Case 12
                    period = 4
                    perUnit = "شهر"
                Case 13
                    period = 5
                    perUnit = "شهر"
                Case 14
                    period = 6
                    perUnit = "شهر"
                Case 15
                    period = 7
                    perUnit = "شهر"
                Case Else
                    period = 1
                    perUnit = "شهر"
            End Select
        End If


        ' Trgt is passed through as the recipient selector, where 1 means the physician and any
        ' other value the patient.
        Init_ListSmsReminderWithPeriod(period, trgt, perUnit, Multi)

    End Sub

    ''' <summary>
    ''' Picks the appointments that fall at now plus period and sends each an SMS through
    ''' Init_SMS_Message. Any exception, including one from a send, is logged as 9824 and ends the
    ''' loop early.
    ''' </summary>
    Public Sub Init_ListSmsReminderWithPeriod(ByVal period As Integer, ByVal any As Integer, ByVal Unit As String, Optional Multi As Boolean = False)

        Dim CurrAppointments As Object = New Object
        Dim bIsSendNotice As Boolean = False

        Try

            If (Unit = "ساعة") Then
                ' Matches on calendar day and hour. At 14:20 with period 15, appointments whose
                ' time is in the 05 hour of the next day are picked. Running once per hour covers
                ' each hour once.
                Dim da As Date = Now.AddHours(period)
                CurrAppointments = DBL.CVV.Where(Function(ww) ww.App_DateTime.Year = da.Year AndAlso ww.App_DateTime.Month = da.Month AndAlso ww.App_DateTime.Day = da.Day AndAlso ww.App_DateTime.Hour = da.Hour).Select(Function(ww) ww).ToList
            ElseIf (Unit = "يوم") Then
                Dim da As Date = Now.AddDays(period)
                ' The day unit also compares the hour, so only appointments in the same clock
                ' hour, days ahead, are picked.
                CurrAppointments = DBL.CVV.Where(Function(ww) ww.App_DateTime.Year = da.Year AndAlso ww.App_DateTime.Month = da.Month AndAlso ww.App_DateTime.Day = da.Day AndAlso ww.App_DateTime.Hour = da.Hour).Select(Function(ww) ww).ToList
            ElseIf (Unit = "شهر") Then
                ' Months count from Today and match the whole day, with no hour test, so all
                ' appointments on that date are picked.
                Dim da As Date = Today.AddMonths(period)
                CurrAppointments = DBL.CVV.Where(Function(ww) ww.App_DateTime.Year = da.Year AndAlso ww.App_DateTime.Month = da.Month AndAlso ww.App_DateTime.Day = da.Day).Select(Function(ww) ww).ToList
            End If

            If Not IsNothing(CurrAppointments) Then

                ' CurrAppointments is typed Object, so Count and the loop below are late-bound on
                ' the List that the query returns.
                If CurrAppointments.Count > 0 Then
                    Dim SM As sSMS = Connection.SMS

                    For Each row In CurrAppointments
                        If (Init_SMS_Message(row, any)) Then
                            bIsSendNotice = True
                        End If
                    Next

                    ' UpdateGroup runs once more after the loop, on top of the calls
                    ' Init_SMS_Message makes after each successful send.
                    If (bIsSendNotice = True) Then
                        Connection.UpdateGroup()
                    End If
                End If
            End If
        Catch ex As Exception
            Connection.SystemMessage.AddError(9824, "S1" & ex.ToString, "")
        End Try

    End Sub

    ''' <summary>
    ''' Sends one reminder for a late-bound appointment row. It returns True only when the SMS went
    ''' out, and it skips rows whose SMS_Status is already True, so repeat runs do not send a second
    ''' reminder for the same appointment.
    ''' </summary>
    Public Function Init_SMS_Message(ByVal CurrAppointment As Object, ByVal Target As Integer) As Boolean

        Init_SMS_Message = False

        Dim txtSenderName As String = ""

        If Not String.IsNullOrEmpty(Connection.SystemInfo.sSMS_SenderName) Then
            txtSenderName = Connection.SystemInfo.sSMS_SenderName
        End If

        If SMS_Active() Then

            ' SMS_Status may be Nothing for rows never processed. That case is treated the same as
            ' False.
            If IsNothing(CurrAppointment.SMS_Status) Or CurrAppointment.SMS_Status = False Then

                Dim str As String = CurrAppointment.App_Date
                ' App_Date must contain a comma. Without one, ind is 0 and Substring(0, -1)
                ' throws, which is caught by the caller's Try. For "ab,cd", ind is 3, DateText1 is
                ' "ab" and DateText2 is "cd".
                Dim ind As Integer = CStr(CurrAppointment.App_Date.Trim).IndexOf(",") + 1
                Dim DateText1 As String = str.Substring(0, ind - 1)
                Dim DateText2 As String = CStr(CurrAppointment.App_Date).Substring(ind)

                Dim str1 As String = CurrAppointment.App_Time
                Dim ind1 As Integer = CStr(CurrAppointment.App_Time.Trim).IndexOf(",") + 1
                Dim TimeText2 As String = CStr(CurrAppointment.App_Time).Substring(ind1)

                Dim mobileNum As String = "0"

                If Target = 1 Then

                    If String.IsNullOrEmpty(CurrAppointment.Physician_Mobile) Then
                        mobileNum = "0"
                    Else
                        mobileNum = CurrAppointment.Physician_Mobile

                    End If

                Else
                    mobileNum = CurrAppointment.Patient_Mobile
                End If

                ' Comparing a String with an Integer converts the text to a number. "0" is skipped
                ' and "0501234567" becomes 501234567 and is sent. Text that is not numeric throws
                ' InvalidCastException.
                If mobileNum > 0 Then
                    Dim MOB As String = mobileNum

                    If MOB <> String.Empty Then
                        Dim Message As String

                        ' The full App_Date and App_Time strings are put into the text, and the
                        ' sender name from settings is inserted after the clinic wording.
                        Message = Connection.LanguageSys.GetMessage("عزيزنا ") & " لديك موعد لدى عيادة الدكتور " & txtSenderName & Connection.LanguageSys.GetMessage(" الاستشارية لطب وجراحة الفم والأسنان بتاريخ ") & str & " " & str1

                        ' SendMessage fills the credential fields itself, so nothing has to run
                        ' before this call.
                        If SendMessage(Message, MOB) Then
                            CurrAppointment.SMS_Status = True
                            Init_SMS_Message = True
                            Connection.UpdateGroup()
                            ' Queues an edit sync for the appointment so that the new SMS_Status
                            ' reaches the other copies of the data.
                            Connection.SyncManager.AddCommand(DDB.Generals.Commando.Update, DDB.Generals.TableCode.Appointments, CurrAppointment.App_ID, DDB.Generals.UpdateType.Edit, "", 0)
                        Else
                            Connection.SystemMessage.AddError(9814, "حدث خطأ أثناء الإرسال", "")
                        End If
                    End If
                End If

            End If

        Else
            ' When the SMS switch is off, the user sees an error, the system is marked as not
            ' connected and the UI is refreshed. This happens once for every appointment in the
            ' loop.
            Connection.UserInterface.msgError(Connection.LanguageSys.GetMessage("S2"))
            Connection.SystemInfo.IsConnected = False
            Connection.UpdateGroup()
        End If

    End Function

    ''' <summary>
    ''' Returns cell1 of the first person with that PersonId, or String.Empty when no person matches
    ''' or the cell is Nothing.
    ''' </summary>
    Public Shared Function findMobilePatiant(ByVal pId As Integer) As String
        Dim res = String.Empty
        Dim temp_res = Generals.db.People.Where(Function(ww) ww.PersonId = pId).Select(Function(ee) ee.cell1).FirstOrDefault
        If temp_res IsNot Nothing Then res = temp_res
        Return res
    End Function

    ' The members 008's smsMessage calls, and the SMS switch of the settings.
    Private Shared _instance As sSMS
    ''' <summary>
    ''' Lazily created shared instance. Every caller after the first gets the same object and shares
    ''' its credential and encoding fields.
    ''' </summary>
    Public Shared Function GetInstance() As sSMS
        If _instance Is Nothing Then _instance = New sSMS
        Return _instance
    End Function
    ''' <summary>
    ''' Reflects only the Settings switch. It does not check credentials or network state.
    ''' </summary>
    Public ReadOnly Property IsReady As Boolean
        Get
            Return SMS_Active()
        End Get
    End Property
    ''' <summary>
    ''' Unwraps the Boolean that SendMessage returns as Object.
    ''' </summary>
    Public Function Send(ByVal message As String, ByVal mobileNumbers As String) As Boolean
        Return CBool(SendMessage(message, mobileNumbers))
    End Function
    ''' <summary>
    ''' Every gate in this class (sending, reminders and IsReady) reads this one setting each time
    ''' it is called, so turning the switch off takes effect on the next call.
    ''' </summary>
    Private Shared Function SMS_Active() As Boolean
        Return Generals.Settings.SMSInterop
    End Function
End Class
