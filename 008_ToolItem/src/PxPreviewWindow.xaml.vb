' Shows patient rows in a grid and acts as a one-shot exporter. Once the window first renders, it
' minimizes itself, asks the user for a target file, writes the grid to that file and then closes.
' PxList must be set before the window is shown, because the export reads whatever the grid holds
' at that moment.
Imports System.IO
Imports System.Windows
Imports Telerik.Windows.Controls

Partial Public Class PxPreviewWindow

#Region "Ctor"

    Public Sub New()

        InitializeComponent()
    End Sub

    ''' <summary>
    ''' The patients that the grid shows and exports.
    ''' </summary>
    Public Property PxList As IEnumerable
        Get
            ' Reads and writes the grid's ItemsSource directly, so the window keeps no separate
            ' list.
            Return CType(PxGrid.ItemsSource, IEnumerable)
        End Get
        Set(value As IEnumerable)
            PxGrid.ItemsSource = value
        End Set
    End Property

#End Region

#Region "Shared"

    Private Sub PxPreviewWindow_ContentRendered(sender As Object, e As EventArgs) Handles Me.ContentRendered

        Me.WindowState = WindowState.Minimized

        Dim MSG As String = "Print Form will be Exported to PDF"

        Dim sfd As New Microsoft.Win32.SaveFileDialog With {
                .FileName = MSG,
                .Filter = "Documents (" & MSG & ")|*.pdf|All Files|*.*",
                .FilterIndex = 1
                 }
        Dim result = sfd.ShowDialog()

        ' ShowDialog returns a nullable Boolean, so only an explicit confirm exports. A cancelled
        ' dialog still reaches Close below.
        If result = True Then
            Using Stream As Stream = sfd.OpenFile

                Me.PxGrid.ExportToPdf(Stream,
                    New GridViewExportOptions With {
                         .Format = ExportFormat.Html,
                         .ShowColumnFooters = True,
                         .ShowColumnHeaders = False,
                            .ShowGroupFooters = False
                        })

            End Using

        End If

        Me.Close()

    End Sub

#End Region

End Class
