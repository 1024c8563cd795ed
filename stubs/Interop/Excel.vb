' Stand-in for Microsoft Excel's COM library (Microsoft.Office.Interop.Excel): a plain in-memory
' workbook. Cells keep the values set; SaveAs writes the active sheet as tab-separated text.
Namespace Microsoft.Office.Interop.Excel

    Public Enum XlFileFormat
        xlWorkbookNormal = -4143
        xlOpenXMLWorkbook = 51
    End Enum

    Public Enum XlSaveAsAccessMode
        xlExclusive = 3
    End Enum

    Public Class Application
        Public ReadOnly Property Workbooks As New Workbooks

        ''' <summary>
        ''' Quit does nothing in this stub, while Excel closes its application.
        ''' </summary>
        Public Sub Quit()
        End Sub
    End Class

    Public Class Workbooks
        Private ReadOnly list As New List(Of Workbook)

        Public Function Add(Optional Template As Object = Nothing) As Workbook
            Dim wb As New Workbook With {.owner = list}
            list.Add(wb)
            Return wb
        End Function
    End Class

    Public Class Workbook
        Friend owner As List(Of Workbook)
        Public ReadOnly Property ActiveSheet As Object = New Worksheet

        ''' <summary>
        ''' Only Filename is used here, and FileFormat, Password and the other arguments are
        ''' ignored, whereas Excel saves in the format that FileFormat names.
        ''' </summary>
        Public Sub SaveAs(Optional Filename As Object = Nothing, Optional FileFormat As Object = Nothing, Optional Password As Object = Nothing, Optional WriteResPassword As Object = Nothing, Optional ReadOnlyRecommended As Object = Nothing, Optional CreateBackup As Object = Nothing, Optional AccessMode As XlSaveAsAccessMode = XlSaveAsAccessMode.xlExclusive, Optional ConflictResolution As Object = Nothing, Optional AddToMru As Object = Nothing, Optional TextCodepage As Object = Nothing, Optional TextVisualLayout As Object = Nothing, Optional Local As Object = Nothing)
            Dim data = CType(ActiveSheet, Worksheet).data
            Dim rows As Integer = If(data.Count = 0, 0, data.Keys.Max(Function(k) k.Item1))
            Dim cols As Integer = If(data.Count = 0, 0, data.Keys.Max(Function(k) k.Item2))
            IO.File.WriteAllLines(Filename, Enumerable.Range(1, rows).Select(Function(r) String.Join(vbTab, Enumerable.Range(1, cols).Select(Function(c) If(data.ContainsKey((r, c)), data((r, c)), "")))))
        End Sub

        ''' <summary>
        ''' SaveChanges and Filename are ignored, so nothing is saved on close, unlike Excel, which
        ''' saves the workbook first when SaveChanges is True.
        ''' </summary>
        Public Sub Close(Optional SaveChanges As Object = Nothing, Optional Filename As Object = Nothing, Optional RouteWorkbook As Object = Nothing)
            owner.Remove(Me)
        End Sub
    End Class

    Public Class Worksheets
    End Class

    Public Class Worksheet
        Friend Const Last As Integer = 1048576
        Friend ReadOnly data As New Dictionary(Of (Integer, Integer), Object)
        Public Property Name As String

        Public ReadOnly Property Cells As Range
            Get
                Return New Range(Me, 1, 1, Last, Last)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(Me, 1, 1, Last, Last)
            End Get
        End Property

        Public Function Range(Cell1 As Object, Optional Cell2 As Object = Nothing) As Range
            Dim a As Range = Cell1, b As Range = If(Cell2, Cell1)
            Return New Range(Me, a.r1, a.c1, b.r2, b.c2)
        End Function
    End Class

    ''' <summary>
    ''' A block of cells from (r1, c1) to (r2, c2). Value reads and writes its top-left cell.
    ''' </summary>
    Public Class Range
        Friend ReadOnly ws As Worksheet, r1, c1, r2, c2 As Integer

        Friend Sub New(ws As Worksheet, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer)
            Me.ws = ws : Me.r1 = r1 : Me.c1 = c1 : Me.r2 = r2 : Me.c2 = c2
        End Sub

        ''' <summary>
        ''' (row, column) is one cell, counted from the range's corner; a single index is a whole column.
        ''' </summary>
        Default Public Property Item(RowIndex As Object, Optional ColumnIndex As Object = Nothing) As Object
            Get
                If ColumnIndex Is Nothing Then Return New Range(ws, r1, c1 + RowIndex - 1, r2, c1 + RowIndex - 1)
                Return New Range(ws, r1 + RowIndex - 1, c1 + ColumnIndex - 1, r1 + RowIndex - 1, c1 + ColumnIndex - 1)
            End Get
            Set(value As Object)
                Item(RowIndex, ColumnIndex).Value = value
            End Set
        End Property

        Public Property Value As Object
            Get
                Return If(ws.data.ContainsKey((r1, c1)), ws.data((r1, c1)), Nothing)
            End Get
            Set(value As Object)
                ws.data((r1, c1)) = value
            End Set
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return Me
            End Get
        End Property

        ''' <summary>
        ''' NumberFormat stays on this one Range object, which each access creates anew, and never
        ''' reaches the saved text, while in Excel it sets the cells' display format.
        ''' </summary>
        Public Property NumberFormat As Object

        Public ReadOnly Property EntireColumn As Range
            Get
                Return New Range(ws, 1, c1, Worksheet.Last, c2)
            End Get
        End Property

        ''' <summary>Column widths are not kept: the saved text has none.</summary>
        Public Function AutoFit() As Object
            Return Nothing
        End Function
    End Class

End Namespace
