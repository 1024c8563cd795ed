Imports System.Data.SqlClient
Imports System.Data
Imports System.Management
Imports System.Runtime.CompilerServices.RuntimeHelpers
Imports System
Imports System.ComponentModel
Imports System.Security.Cryptography
Imports Telerik.Windows.Controls
Imports System.IO
Imports System.Security.Cryptography.X509Certificates
Imports System.Text

Partial Public Class Generals
    Inherits ViewModelBase
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Builds a new table of 52 rows on each call; each row is an Object array whose element 0 is
    ''' its row number (1 to 52) and whose element 1 is the number SearchArrayList matches. Across
    ''' all 52 rows no element 1 value repeats, so at most one row can match a given number.
    ''' </summary>
    Public Shared Function OldToothNumb() As ArrayList
        Dim ListOldTooth As New ArrayList
        ListOldTooth.Add(New Object() {1, 21, 9, "Β", "Ι", "Χ", "Ξ", "Τ"})
        ListOldTooth.Add(New Object() {2, 22, 10, "Α", "Θ", "Φ", "Ψ", "Σ"})
        ListOldTooth.Add(New Object() {3, 23, 11, "Γ", "Η", "Υ", "Ω", "Ρ"})
        ListOldTooth.Add(New Object() {4, 24, 12, "Δ", "Ζ", "Π", "Ν", "Q"})
        ListOldTooth.Add(New Object() {5, 25, 13, "Ε", "Ε", "Ο", "Μ", "Ρ"})
        ListOldTooth.Add(New Object() {6, 14, 5, "ς", "Κ", "'", "Λ", "Ρ"})
        ListOldTooth.Add(New Object() {7, 15, 4, "Ζ", "Κ", "Ο", "Λ", "Ρ"})
        ListOldTooth.Add(New Object() {8, 28, 16, ".", "Α", "~", "Ρ", "Ρ"})
        ListOldTooth.Add(New Object() {9, 27, 15, "/", "Α", "~", "Β", "P"})

        ListOldTooth.Add(New Object() {10, 26, 14, "]", "Β", "~", "Π", "Ρ"})
        ListOldTooth.Add(New Object() {11, 18, 1, "^", "Β", "Α", "Ξ", "Χ"})

        ListOldTooth.Add(New Object() {12, 17, 2, "<", "Γ", "Α", "Ν", "Ψ"})
        ListOldTooth.Add(New Object() {13, 16, 3, ";", "Δ", "~", "Μ", "Ω"})
        ListOldTooth.Add(New Object() {14, 32, 23, "?", "Ζ", "#", "Ο", "Ι"})

        ListOldTooth.Add(New Object() {15, 31, 24, "S", "Ε", "'", "Π", "Θ"})
        ListOldTooth.Add(New Object() {16, 38, 17, "$", "Η", "*", "Τ", "Ζ"})
        ListOldTooth.Add(New Object() {17, 37, 31, "%", "Δ", "*", "Ν", "Β"})
        ListOldTooth.Add(New Object() {18, 36, 30, "/", "Γ", "*", "Α", "Γ"})
        ListOldTooth.Add(New Object() {19, 46, 19, "π", "Α", "$", "Α", "Α"})
        ListOldTooth.Add(New Object() {20, 48, 32, "ς", "'", "<", "Β", "Β"})
        ListOldTooth.Add(New Object() {21, 47, 18, "‘", "Α", "=", "Ε", "Η"})
        ListOldTooth.Add(New Object() {22, 35, 20, "¶", "Ε", "@", "Ι", "Ξ"})
        ListOldTooth.Add(New Object() {23, 34, 21, "Σ", "Ε", "A", "Ι", "Ρ"})
        ListOldTooth.Add(New Object() {24, 43, 27, "ت", "!", "!", "Κ", "Τ"})
        ListOldTooth.Add(New Object() {25, 45, 29, "ا", "£", "B", "Μ", "ς"})
        ListOldTooth.Add(New Object() {26, 44, 28, "β", "¤", "C", "Μ", "Σ"})
        ListOldTooth.Add(New Object() {27, 42, 26, "γ", "C", "D", "Ν", "Υ"})
        ListOldTooth.Add(New Object() {28, 41, 25, "δ", "E", "E", "Ζ", "Ω"})
        ListOldTooth.Add(New Object() {29, 33, 22, "ζ", "E", "E", "Ο", "H"})
        ListOldTooth.Add(New Object() {30, 11, 8, "u", "H", "1", "k", "&"})
        ListOldTooth.Add(New Object() {31, 12, 7, "v", "H", "6", "m", "("})
        ListOldTooth.Add(New Object() {32, 13, 6, "w", "H", "F", "o", "P"})
        ' From this row on, element 2 holds a text instead of a number, and elements 3 to 7 are
        ' empty strings.
        ListOldTooth.Add(New Object() {33, 61, "Α", "", "", "", "", ""})
        ListOldTooth.Add(New Object() {34, 62, "Β", "", "", "", "", ""})
        ListOldTooth.Add(New Object() {35, 63, "Γ", "", "", "", "", ""})
        ListOldTooth.Add(New Object() {36, 64, "Δ", "", "", "", "", ""})
        ListOldTooth.Add(New Object() {37, 65, "Ε", "", "", "", "", ""})
        ListOldTooth.Add(New Object() {38, 54, "ς", "", "", "", "", ""})
        ListOldTooth.Add(New Object() {39, 55, "Ζ", "", "", "", "", ""})
        ListOldTooth.Add(New Object() {40, 51, "Θ", "", "", "", "", ""})
        ListOldTooth.Add(New Object() {41, 52, "Ι", "", "", "", "", ""})
        ListOldTooth.Add(New Object() {42, 53, "Κ", "", "", "", "", ""})
        ListOldTooth.Add(New Object() {43, 72, "Μ", "", "", "", "", ""})
        ListOldTooth.Add(New Object() {44, 71, "Ν", "", "", "", "", ""})
        ListOldTooth.Add(New Object() {45, 75, "Ξ", "", "", "", "", ""})
        ListOldTooth.Add(New Object() {46, 74, "Ο", "", "", "", "", ""})
        ListOldTooth.Add(New Object() {47, 83, "Π", "", "", "", "", ""})
        ListOldTooth.Add(New Object() {48, 85, "Ρ", "", "", "", "", ""})
        ListOldTooth.Add(New Object() {49, 84, "Σ", "", "", "", "", ""})
        ListOldTooth.Add(New Object() {50, 82, "Τ", "", "", "", "", ""})
        ListOldTooth.Add(New Object() {51, 81, "Υ", "", "", "", "", ""})
        ListOldTooth.Add(New Object() {52, 73, "Χ", "", "", "", "", ""})

        Return ListOldTooth
    End Function

    ''' <summary>
    ''' Maps a number found in element 1 of the table back to that row's element 0. For example, 21
    ''' gives 1, 47 gives 21 and 61 gives 33; a number that is in no row comes back unchanged.
    ''' </summary>
    Public Shared Function SearchArrayList(oldTooth As Integer, Optional Biasdate As Date = #00:00:00#) As Object
        Dim ListOldTooth As ArrayList
        ListOldTooth = OldToothNumb()
        ' 49 appears in no row, so it is first read as 48, which is row 20.
        If oldTooth = 49 Then
            oldTooth = 48
        End If

        For Each item In ListOldTooth
            If DirectCast(item, Object())(1) = oldTooth Then
                Return DirectCast(item, Object())(0)
            End If
        Next

        ' Reached only when no row matched, so the caller gets its own number back (0, negatives,
        ' and values such as 99 included).
        Return oldTooth
    End Function

    ''' <summary>
    ''' Joins the volume serial, the processor id and the Windows user name into one tagged string,
    ''' in that fixed order, with no separator between the tags.
    ''' </summary>
    Public Shared Function GetInfoPc() As String
        Return _
        ("<gd>" &
            GetVolumeSerial() & "</gd>" &
            "<sd>" & GetProcessorId() & "</sd>" &
            "<LocalUsername>" & Environment.UserName & "</LocalUsername>")
    End Function

    ''' <summary>
    ''' Writes one log line for each entry in the exception's Errors collection, under LineNo and
    ''' tagged with the entry's index. It then writes the whole exception text under code 610.
    ''' </summary>
    Public Shared Sub SaveSqlErrors(ByVal exception As SqlException, ByVal LineNo As Integer, Optional ByVal MethodName As String = "")
        Dim i As Integer = 0
        Do While i < exception.Errors.Count
            SaveToLog(LineNo, "Index #" & i & vbCr & "Message: " & exception.Errors(i).Message(), "")
            i = i + 1
        Loop
        Dim ex As Object = exception
        ' MethodName is used only on this summary line, after My.Settings.Stab; the per-error
        ' lines get an empty method name.
        SaveToLog(610, ex.ToString() & My.Settings.Stab & MethodName, "")
    End Sub

    ''' <summary>
    ''' Every logging helper in Generals ends here. It appends one line of six ';'-separated fields:
    ''' the date and time, the assembly version, the long time, LineNumber, Message and MethodName.
    ''' A ';' inside Message therefore adds extra fields to that line.
    ''' </summary>
    Public Shared Sub SaveToLog(ByVal LineNumber As Integer, ByVal Message As String, Optional ByVal MethodName As String = "")
        Dim myEncoding As Encoding = Encoding.UTF8
        ' The log path is worked out once and then kept in ErrorFileName, so the folders are
        ' created only by the first call.
        If String.IsNullOrEmpty(Generals.ErrorFileName) Then Generals.ErrorFileName = CreateLogDir()
        Dim str As String = String.Format("{0};{1};{2};{3};{4};{5}", DateTime.Now, GetType(Generals).Assembly.GetName().Version.ToString(),
                                    DateTime.Now.ToLongTimeString, LineNumber, Message, MethodName)
        Try
            If Not File.Exists(Generals.ErrorFileName) Then
                Using objStreamWriter As StreamWriter = New StreamWriter(Generals.ErrorFileName)
                    objStreamWriter.WriteLine(str)

                End Using
            Else
                Using objStreamWriter As StreamWriter = File.AppendText(Generals.ErrorFileName)
                    objStreamWriter.WriteLine(str)
                End Using
            End If

        Catch ex As Exception
            ' If the first write fails, the same line is tried once more in append mode; if that
            ' also fails, the first exception's message goes to the debug output and nothing
            ' reaches the file.
            Try
                Using objStreamWriter As StreamWriter = File.AppendText(Generals.ErrorFileName)
                    objStreamWriter.WriteLine(str)
                End Using
            Catch ex2 As Exception
                Debug.WriteLine(ex.Message)
            End Try
            Debug.WriteLine(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Creates LocalDir and its "prilefen" subfolder when either is missing, and returns the path
    ''' of error.txt inside that subfolder. The path is built by plain string joining with "\".
    ''' </summary>
    Private Shared Function CreateLogDir() As String
        Dim LogSubDir As String = LocalDir + "\prilefen"
        '----Εάν δεν υπάρχει τοπικός φάκελος.   
        If Not System.IO.Directory.Exists(LocalDir) Then
            '----Δημιουργησέ το και στην συνέχεια τους υποφακελους.
            Dim myDirectoryInfo As DirectoryInfo = Directory.CreateDirectory(LocalDir)
        End If
        '----Εάν δεν υπάρχει τοπικός φάκελος του προγράμματος.
        If Not System.IO.Directory.Exists(LogSubDir) Then
            Dim myDirectoryInfo As DirectoryInfo = Directory.CreateDirectory(LogSubDir)
        End If

        Return LogSubDir & "\error.txt"
    End Function

    ''' <summary>
    ''' Trims the log so that only its last n lines remain; a missing file, or one with n lines or
    ''' fewer, is left untouched.
    ''' </summary>
    Public Shared Sub procTextFile(ByVal n As Integer)
        If Not File.Exists(Generals.ErrorFileName) Then Exit Sub
        Dim TextLines = File.ReadAllLines(Generals.ErrorFileName)
        Dim NumTextLines As Integer = 0
        NumTextLines = TextLines.Count
        If NumTextLines > n Then
            Dim StartIndex = NumTextLines - n
            ' File.CreateText truncates the file before the kept lines are written, and those
            ' lines were already read into memory above.
            Using objStreamWriter As StreamWriter = File.CreateText(Generals.ErrorFileName)
                For i As Integer = StartIndex To NumTextLines - 1
                    objStreamWriter.WriteLine(TextLines(i))
                Next i
            End Using
        End If
    End Sub

    '----Γραμμή τροφοδοσίας ενοτήτων Enc.Dec.
    Public Shared Sub RegistrTypeOfEx(ByVal x As Integer, ex1 As Exception, ByVal strCryptText As String, Optional ByVal order As String = "")
        ' Logs a failed decryption from Dnk under section code 206. The entry holds the cipher
        ' text, My.Settings.Stab, the caller's order tag and the stage number x.
        Dim KodikosTmimatos As Integer = 206
        Dim mynNameMessage = "Σφάλμα στο πέρασμα της παραμέτρου"
        ' In VB, arP(5) declares six elements, indexes 0 to 5; String.Concat joins them in index
        ' order.
        Dim arP(5) As String
        arP(0) = vbCrLf & "Κρυπτογραφημένο κείμενο="
        arP(1) = strCryptText
        arP(2) = My.Settings.Stab
        arP(3) = order
        arP(4) = vbCrLf & "Αριθμός σφάλματος="
        arP(5) = CStr(x)

        SaveToLog(KodikosTmimatos, mynNameMessage + String.Concat(arP))

    End Sub

    ''' <summary>
    ''' Encrypts UTF-8 text with Rijndael and returns it as Base64. An empty text (code 596), an
    ''' empty key (597) or any exception (172) is logged, and "" is returned in each case.
    ''' </summary>
    Public Shared Function Enk(ByVal strPlainText As String, ByVal strKey As String, Optional order As String = "") As String
        If strPlainText = String.Empty Then
            SaveToLog(596,("Ληφθέν κείμενο είναι κενό - Μέθοδος EncryptData σε Generals" & order))
            Return ""
        End If
        If String.IsNullOrEmpty(strKey) Then
            SaveToLog(597,("Ληφθέν κλειδί είναι κενό: - Μέθοδος EncryptData σε Generals" & order))
            Return ""
        End If

        Try

            Dim ms As New MemoryStream
            Dim cryptostream As CryptoStream
            Dim nCp As New RijndaelManaged

            ' Any My.Settings.Stab inside the text is removed before encryption, and Dnk removes
            ' it again from its output, so it never survives a round trip.
            strPlainText = Replace(strPlainText, My.Settings.Stab, String.Empty)
            Dim bytArrPlainText() As Byte = Encoding.UTF8.GetBytes(strPlainText)
            ' The key comes from GetEncryptionKey and the IV from the shared bytIV. Dnk builds the
            ' same pair, and both must match for decryption to succeed.
            Dim bytArrKey() As Byte = GetEncryptionKey(strKey)

            'κρυπτογράφηση δεδομένων
            cryptostream = New CryptoStream(ms, nCp.CreateEncryptor(bytArrKey, bytIV), CryptoStreamMode.Write)

            cryptostream.Write(bytArrPlainText, 0, bytArrPlainText.Length)
            ' FlushFinalBlock writes the last padded block into ms; without it, ms.ToArray would
            ' lack that block and Dnk could not decrypt the result.
            cryptostream.FlushFinalBlock()

            Dim cryptArea() As Byte = ms.ToArray
            ms.Close()
            cryptostream.Close()
            Return Convert.ToBase64String(cryptArea)

        Catch ex As Exception
            SaveToLog(172, "EncryptData - " & ex.Message)
            Return ""
        End Try

    End Function

    '----Επιστροφή δεδομένων σε κανονικάs
    Public Shared Function Dnk(ByVal strCryptText As String, ByVal strKey As String, Optional order As String = "") As String
        ' nNumError records how far decryption got: 1 means empty cipher text, 2 empty key, 3 a
        ' failed read and 4 a finished read. It stays 0 when an exception is thrown before the
        ' read, for example from invalid Base64.
        Dim nNumError As Integer = 0
        Dim nPlainText As String = ""
        ' Empty cipher text or an empty key returns "" without writing any log line.
        If String.IsNullOrEmpty(strCryptText) Then
            nNumError = 1
        ElseIf String.IsNullOrEmpty(strKey) Then
            nNumError = 2
        Else
            Dim bytArrK As Byte()
            Dim msOut As MemoryStream = Nothing
            Dim StrOut As Integer = 0
            Try
                Dim nCp As New RijndaelManaged
                Dim bytArrCryptData As Byte()
                bytArrCryptData = Convert.FromBase64String(strCryptText)


                bytArrK = GetEncryptionKey(strKey)
                ' VB sizes this array to the cipher length plus one. Padded decryption never
                ' yields more bytes than its input, so the plain text always fits.
                Dim btA(CInt(bytArrCryptData.Length)) As Byte

                msOut = New MemoryStream(bytArrCryptData)

                Using cs As CryptoStream = New CryptoStream(msOut, nCp.CreateDecryptor(bytArrK, bytIV), CryptoStreamMode.Read)
                    Try
                        ' A CryptoStream may return fewer bytes than asked, so read until it ends.
                        Dim n As Integer
                        Do
                            ' Reads until Read returns 0, adding each chunk's length to StrOut.
                            ' StrOut ends as the count of decrypted bytes, e.g. 16 bytes of cipher
                            ' text holding a 5-byte text ends with StrOut = 5.
                            n = cs.Read(btA, StrOut, btA.Length - StrOut)
                            StrOut += n
                        Loop While n > 0
                    Catch ex As Exception
                        ' A read failure, such as a wrong key or a bad final block, is logged
                        ' under 626. StrOut is reset to 0, so the method returns "" rather than
                        ' partial text.
                        SaveToLog(626, "Ο κωδικός του τερματικού δεν πέρασε τον έλεγχο - " & order & " - ...εκτελείται έξοδος από το πρόγραμμα" & ex.Message)
                        nNumError = 3
                        StrOut = 0
                    End Try
                End Using

                nNumError = 4
                nPlainText = Replace(System.Text.Encoding.UTF8.GetString(btA, 0, StrOut), My.Settings.Stab, String.Empty)
            Catch ex As Exception
                Dim ex1 As Object = ex
                ' Errors before the read, such as invalid Base64, reach here with nNumError 0 and
                ' leave nPlainText as "".
                RegistrTypeOfEx(nNumError, ex, strCryptText, order)
            Finally
                ' msOut is closed here whether the decryption succeeded or threw, which is why it
                ' is declared outside the Try.
                If msOut IsNot Nothing Then msOut.Close()
            End Try

        End If
        Return nPlainText

    End Function

End Class
