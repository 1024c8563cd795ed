' Exports query results to an Excel workbook and opens it. Each export first resolves the target
' path with CheckReportName, where an empty result means the save dialog was cancelled and nothing
' else happens. Rows are loaded into a DataTable, from an Entity Framework ObjectQuery run as SQL
' or from raw SQL text, optionally deduplicated on one column, then written cell by cell by
' ConvertToExcelSheet. Loaders signal failure by returning Nothing.
Imports System.Collections.Generic
Imports Microsoft.Office.Interop
Imports System.IO
Imports System.Data.SqlClient
Imports System.Data.Entity.Core.Objects
Imports System.Linq
Imports System.Data
Imports System.Runtime.InteropServices

Public Class prilefenExcel

    ''' <summary>
    ''' Query must be an ObjectQuery at runtime, because EntityToDataTable casts it; DouplField,
    ''' when set, names the column whose repeated values are dropped, keeping the first row.
    ''' </summary>
    Public Sub ExportEntitiesToExcel(ByVal Query As IQueryable, ByVal ctx As ObjectContext, ByVal dbName As String, Optional ByVal ReportName As String = "", Optional ByVal DouplField As String = "")
        ReportName = CheckReportName(ReportName)
        If ReportName <> String.Empty Then
            Dim dTable As DataTable = EntityToDataTable(Query, ctx, dbName)
            If Not dTable Is Nothing Then
                If DouplField <> String.Empty Then
                    dTable = RemoveDuplicateRows(dTable, DouplField)
                End If
                ConvertToExcelSheet(ReportName, "Feuil1", dTable)
                ' When ConvertToExcelSheet caught an error before SaveAs, the file may not exist
                ' and the alert below is shown; otherwise the path is passed to Process.Start to
                ' open it.
                If IO.File.Exists(ReportName) Then
                    Dim myProcess As Process = Process.GetCurrentProcess
                    Dim p As Process = Process.Start(ReportName)
                Else
                    Alert("Aucun enregistrement n'a été trouvé")
                End If
            Else
                Alert("Erreur d'execution")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same flow as ExportEntitiesToExcel for raw SQL text, without deduplication.
    ''' </summary>
    Public Sub ExportSqlToExcel(ByVal SqlQuery As String, ByVal dbName As String, Optional ByVal ReportName As String = "")
        ReportName = CheckReportName(ReportName)
        If ReportName <> String.Empty Then
            Dim dTable As DataTable = SqlQueryToDataTable(SqlQuery, dbName)
            If Not dTable Is Nothing Then
                ConvertToExcelSheet(ReportName, "Feuil1", dTable)
                If IO.File.Exists(ReportName) Then
                    Dim myProcess As Process = Process.GetCurrentProcess
                    Dim p As Process = Process.Start(ReportName)
                Else
                    Alert("Aucun enregistrement n'a été trouvé")
                End If
            Else
                Alert("Erreur d'execution")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Returns the path to write to, or an empty string when the dialog is cancelled. A given path
    ''' comes back unchanged once its folder exists; an empty one opens a save dialog in the Renders
    ''' folder under MyDir, suggesting Rapport.
    ''' </summary>
    Private Function CheckReportName(ByVal ReportName As String) As String

        If ReportName = String.Empty Then
            Dim path As String = MyDir & "Renders"
            If Not IO.Directory.Exists(path) Then
                Dim di As DirectoryInfo = IO.Directory.CreateDirectory(path)
            End If

            Dim sfd As Microsoft.Win32.SaveFileDialog = New Microsoft.Win32.SaveFileDialog

            sfd.Filter = "Excel|*.xlsx"
            sfd.FileName = "Rapport"
            sfd.InitialDirectory = path
            ' ShowDialog returns a nullable Boolean, and If treats both False and Nothing as not
            ' confirmed, so ReportName stays empty on cancel.
            Dim res? As Boolean = sfd.ShowDialog
            If res Then
                ReportName = sfd.FileName
            End If
        Else
            Dim path As String = strGetFolderPath(ReportName)
            If Not IO.Directory.Exists(path) Then
                Dim di As DirectoryInfo = IO.Directory.CreateDirectory(path)
            End If
        End If
        Return ReportName
    End Function
    Public Sub ConvertToExcelSheet(ByVal excelFilePath As String, ByVal sheetName As String, ByVal dt As DataTable)
        Dim excelApp As Excel.Application = Nothing
        Dim excelWorkBook As Excel.Workbook = Nothing
        Dim excelWorkBooks As Excel.Workbooks = Nothing
        Dim excelWorkSheet As Excel.Worksheet = Nothing
        Dim excelWorkSheets As Excel.Worksheets = Nothing
        Dim excelCelRange As Excel.Range = Nothing
        Try
            excelApp = New Excel.Application
            excelWorkBook = excelApp.Workbooks.Add(System.Reflection.Missing.Value)
            excelWorkSheet = CType(excelWorkBook.ActiveSheet, Excel.Worksheet)
            excelWorkSheet.Name = sheetName

            'Create the headers in the first row of the target worksheet
            Dim i As Integer = 1
            ' i is advanced before writing, so the first DataRow lands on sheet row 2 and i ends
            ' at the row count plus one.
            For Each row As DataRow In dt.Rows
                i += 1
                For j As Integer = 1 To dt.Columns.Count
                    ' Headers are written only while handling the first data row, so an empty
                    ' table gets no header row.
                    If (i = 2) Then
                        excelWorkSheet.Cells(1, j) = dt.Columns(j - 1).ColumnName
                    End If
                    ' IsDate also accepts text that parses as a date, so such cells get the
                    ' dd/mm/yyyy format too; the format is set before the value.
                    Dim IsDate As Boolean = Information.IsDate(row(j - 1))
                    If (IsDate) Then
                        excelWorkSheet.Cells(i, j).Cells.NumberFormat = "dd/mm/yyyy"
                    End If
                    excelWorkSheet.Cells(i, j) = CType(row(j - 1), Object)
                Next j
            Next row
            ' The block runs from A1 to row i and the last column; e.g. 3 rows and 4 columns give
            ' A1:D4, whose whole columns AutoFit then sizes.
            excelCelRange = excelWorkSheet.Range(excelWorkSheet.Cells(1, 1), _
                                                excelWorkSheet.Cells(i, dt.Columns.Count))

            Dim obb As Object = excelCelRange.EntireColumn.AutoFit
            excelWorkSheet = Nothing
            excelCelRange = Nothing
            ' Saved with exclusive access in the xlsx format that the save dialog offers.
            excelWorkBook.SaveAs(excelFilePath, Excel.XlFileFormat.xlOpenXMLWorkbook, _
                 System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, Excel.XlSaveAsAccessMode.xlExclusive, _
                       System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value)
            excelWorkBook.Close(System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value)
            excelApp.Quit()
        Catch ex As Exception
            ' After a failure, SaveAs may not have run; the export methods detect this by checking
            ' whether the file exists.
            PrintLog(132, "Erreur d'execution : " & MyBaseException(ex), "")
        Finally
            ' Each COM reference still held is released here; references already set to Nothing
            ' are skipped by these checks.
            If Not excelCelRange Is Nothing AndAlso Marshal.IsComObject(excelCelRange) Then Marshal.ReleaseComObject(excelCelRange)
            If Not excelWorkSheet Is Nothing AndAlso Marshal.IsComObject(excelWorkSheet) Then Marshal.ReleaseComObject(excelWorkSheet)
            If Not excelWorkSheets Is Nothing AndAlso Marshal.IsComObject(excelWorkSheets) Then Marshal.ReleaseComObject(excelWorkSheets)
            If Not excelWorkBook Is Nothing AndAlso Marshal.IsComObject(excelWorkBook) Then Marshal.ReleaseComObject(excelWorkBook)
            If Not excelWorkBooks Is Nothing AndAlso Marshal.IsComObject(excelWorkBooks) Then Marshal.ReleaseComObject(excelWorkBooks)
            If Not excelApp Is Nothing AndAlso Marshal.IsComObject(excelApp) Then Marshal.ReleaseComObject(excelApp)
        End Try
    End Sub
    ''' <summary>
    ''' Runs the SQL that Entity Framework generates for result on a new SqlConnection for dbName,
    ''' not on ctx's connection. Any failure, including result not being an ObjectQuery, shows an
    ''' alert and returns Nothing.
    ''' </summary>
    Public Function EntityToDataTable(ByVal result As IQueryable, ByVal ctx As ObjectContext, ByVal dbName As String) As DataTable
        Try
            Dim cnts As CNT = New CNT
            Dim cnx As Data.Common.DbConnection = ctx.Connection
            Using connection As SqlConnection = GetDDBcnx(cnts, dbName)
                Dim objectQuery = CType(result, ObjectQuery)
                ' ToTraceString gives the query's SQL text; its parameter placeholders are filled
                ' by name from objectQuery.Parameters below.
                Using sqlComm As New SqlCommand(objectQuery.ToTraceString, connection)
                    For Each p As ObjectParameter In objectQuery.Parameters
                        Dim sp As SqlParameter = sqlComm.Parameters.AddWithValue(p.Name, p.Value)
                    Next
                    ' Fill opens the closed connection itself and closes it again afterwards.
                    Using da As SqlDataAdapter = New SqlDataAdapter(sqlComm)
                        Using dt = New DataTable()
                            Dim ret As Integer = da.Fill(dt)
                            Return dt
                        End Using
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Alert("Erreur : " & MyBaseException(ex))
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Returns the filled table, or Nothing on any exception; only SqlExceptions are logged, with
    ''' code 191.
    ''' </summary>
    Public Function SqlQueryToDataTable(ByVal SqlQuery As String, ByVal dbName As String) As DataTable
        Dim dTable As DataTable = New DataTable
        Dim cnts As CNT = New CNT
        Dim da As SqlDataAdapter = Nothing
        Using conn As SqlConnection = GetDDBcnx(cnts, dbName)
            Try
                Dim comm As SqlCommand = New SqlCommand(SqlQuery, conn)
                OpenDDB(conn)
                da = New SqlDataAdapter(comm)
                Dim r As Integer = da.Fill(dTable)
            Catch ex As SqlException
                PrintLog(ex, 191, "")
                Return Nothing
            Catch ex As Exception
                Return Nothing
            Finally
                ' Finally runs even after a Return Nothing above, so the connection is closed and
                ' the adapter disposed on every path.
                If conn.State = ConnectionState.Open Then
                    CloseDDB(conn)
                End If
                If Not da Is Nothing Then da.Dispose()
            End Try
        End Using
        Return dTable
    End Function
    ''' <summary>
    ''' Keeps the first row for each value of colName and removes later ones from the same table,
    ''' which it returns; colName must be a column of dTable. E.g. values A, B, A, C, B leave A, B,
    ''' C in order.
    ''' </summary>
    Function RemoveDuplicateRows(ByVal dTable As DataTable, ByVal colName As String) As DataTable
        Dim hTable As Hashtable = New Hashtable
        Dim duplicateList As ArrayList = New ArrayList
        For Each drow As DataRow In dTable.Rows
            ' Keys compare by value, and every null field is the one DBNull.Value, so only the
            ' first row with a null in colName is kept.
            If hTable.Contains(drow(colName)) Then
                duplicateList.Add(drow)
            Else
                hTable.Add(drow(colName), String.Empty)
            End If
        Next
        ' Rows are removed in a second pass because changing dTable.Rows while the first loop
        ' enumerates it raises an exception.
        For Each dRow As DataRow In duplicateList
            dTable.Rows.Remove(dRow)
        Next
        Return dTable
    End Function

    Private Shared Sub Alert(msg As String)
        MsgBox(msg, MsgBoxStyle.Exclamation)
    End Sub
    Private Shared Sub PrintLog(code As Integer, msg As String, methodName As String)
        Generals.SaveToLog(code, msg, methodName)
    End Sub
    Private Shared Sub PrintLog(ex As SqlException, code As Integer, methodName As String)
        Generals.SaveSqlErrors(ex, code)
    End Sub
    Private Shared Function MyBaseException(ex As Exception) As String
        Return ex.GetBaseException().Message
    End Function
    ''' <summary>A connection to database dbName, not yet open.</summary>
    Private Shared Function GetDDBcnx(cnts As CNT, dbName As String) As SqlConnection
        Return New SqlConnection(cnts.GetCntct(dbName))
    End Function
    Private Shared Sub OpenDDB(conn As SqlConnection)
        conn.Open()
    End Sub
    Private Shared Sub CloseDDB(conn As SqlConnection)
        conn.Close()
    End Sub
    ''' <summary>
    ''' Returns the folder part; e.g. Renders\a.xlsx gives Renders.
    ''' </summary>
    Private Shared Function strGetFolderPath(filePath As String) As String
        Return IO.Path.GetDirectoryName(filePath)
    End Function
End Class
