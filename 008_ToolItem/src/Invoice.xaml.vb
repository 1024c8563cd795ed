' Window that shows a treatment payment as a printable invoice, either as the fixed invoice grid
' on the first tab or as a chosen invoice design laid out on a canvas. On load it sets labels for
' the current language and takes the payment and its clinic id from the DataContext, and each
' header field then fills itself from application settings or database lookups in its own Loaded
' handler. Choosing a design tab moves DesignView to that design, which refreshes
' TempInvoiceElements, and then rebuilds the canvas from copies of matching controls in the
' document's list box. PrintGrid tracks which of the two layouts the print and preview buttons
' send to the printer.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Input
Imports System.Windows.Markup
Imports DDB
Imports Prilefen.Dentex.Managment
Imports Utilize

Partial Public Class Invoice
    Inherits Window


    ''' <summary>
    ''' Transactions shown in the invoice grids; each grid reads this reference only in its own
    ''' Loaded handler.
    ''' </summary>
    Property Trx As List(Of TrtTransaction)
    Property req As Integer
    ''' <summary>
    ''' Payment taken from the DataContext at load; the QR text is built from it.
    ''' </summary>
    Private Pts As TreatPayment
    Private TransactionsCollection As CollectionViewSource
    Private InvoiceDesignsCollection As CollectionViewSource
    ''' <summary>
    ''' Declared WithEvents so DesignView_CurrentChanged runs whenever the current design moves.
    ''' </summary>
    Private WithEvents DesignView As ListCollectionView
    ''' <summary>
    ''' Elements of the current design, rebuilt by DesignView_CurrentChanged and read by
    ''' BindUserControlToTempInvoiceElements to fill the canvas.
    ''' </summary>
    Private TempInvoiceElements As ListCollectionView

    Private btolerance As Boolean = True
    ''' <summary>
    ''' Visual that ApplyPrintBtn_Click prints; while Nothing the invoice grid is printed instead.
    ''' </summary>
    Public PrintGrid As Grid
    Public PrintMe As Boolean = False
    Public Editing As Boolean = True
    Private TemplChange As String = ""
    ''' <summary>
    ''' Compared against worker ids in CMP_Loaded and PKG_Loaded, not against clinic ids.
    ''' </summary>
    Private ClinicIdd As Integer = 0
    ''' <summary>
    ''' When set, INfStackLoaded looks insurance entries up in this sequence instead of querying the
    ''' database.
    ''' </summary>
    Public Property CoveredItems As IEnumerable(Of Bias)
        Get
            Return _CoveredItems
        End Get
        Set(value As IEnumerable(Of Bias))
            _CoveredItems = value
        End Set
    End Property

    Public Sub New()
        InitializeComponent()
        ' The print button is wired here in code rather than with a Handles clause;
        ' PreviewBtn_Click reuses the same handler.
        AddHandler ApplyPrintBtn.Click, AddressOf ApplyPrintBtn_Click
    End Sub

    Private Sub Invoice_Initialized(sender As Object, e As EventArgs) Handles Me.Initialized
        DoctorName.Content = Descipline.lblDoctor
    End Sub
    Private _CoveredItems As IEnumerable(Of Bias)
    ''' <summary>
    ''' Labels are localized first, then the payment and clinic id are read, so the DataContext must
    ''' already hold a TreatPayment with a ClinicID when the window loads.
    ''' </summary>
    Private Sub Invoice_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        CheckOption()

        Pts = CType(DataContext, TreatPayment)

        ClinicIdd = CType(DataContext, TreatPayment).ClinicID.Value
    End Sub


    ''' <summary>
    ''' The clinic's doctors (workers) that the invoice header names.
    ''' </summary>
    Private ReadOnly Property CLINIC_DOCTORS As List(Of Worker)
        Get
            ' Each read runs a new query and builds a new list, so CMP_Loaded, which reads it
            ' twice, queries the workers table twice.
            Return Generals.db.Workers.ToList()
        End Get
    End Property

    ''' <summary>
    ''' The QR text of a payment: clinic, VAT registration, payment date and amount, one per line.
    ''' </summary>
    Private Shared Function QrCoding(pay As TreatPayment) As String
        Return String.Join(vbLf, Generals.Settings.clinicn, Generals.Settings.VATtoInvoice, pay.Fdate, pay.Amount)
    End Function

    ''' <summary>
    ''' Prints the chosen layout (PrintGrid, the invoice grid until a design tab is chosen). An invoice opened
    ''' to be printed (PrintMe) then closes accepted, so its payment is saved.
    ''' </summary>
    Private Sub ApplyPrintBtn_Click(sender As Object, e As RoutedEventArgs)
        Dim dialog As New PrintDialog()
        If dialog.ShowDialog() = True Then
            dialog.PrintVisual(If(PrintGrid, InvoiceGrid), Title)
            If PrintMe Then DialogResult = True
        End If
    End Sub

    Private Sub GenerateBarcodeButtonClick(sender As Object, e As RoutedEventArgs)
    End Sub

    ''' <summary>
    ''' The text comes from QrCoding over Pts; if that throws ArgumentOutOfRangeException the text
    ''' is empty and QRCode2 is collapsed instead of shown.
    ''' </summary>
    Private Function QrCodingSto(ByVal Patp As TreatPayment) As String

        Dim X As String = String.Empty
        Try
            X = QrCoding(Pts)
            QRCode2.Visibility = Visibility.Visible


        Catch ex As ArgumentOutOfRangeException
            X = String.Empty
            QRCode2.Visibility = Visibility.Collapsed

        End Try
        Return X
    End Function

    Private Sub DesignerGrid_Loaded(sender As Object, e As RoutedEventArgs)


    End Sub

    ''' <summary>
    ''' The element list is re-read from the current design's elements each time the current
    ''' design changes; with no current design there is none.
    ''' </summary>
    Private Sub DesignView_CurrentChanged(sender As Object, e As EventArgs) Handles DesignView.CurrentChanged
        TempInvoiceElements = If(DesignView.CurrentItem Is Nothing, Nothing, CType(CollectionViewSource.GetDefaultView(CType(DesignView.CurrentItem, InvoiceDesign).InvoiceElement), ListCollectionView))

    End Sub

    Private Sub Window_MouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs) Handles Me.MouseLeftButtonDown
        ' DragMove needs the left button to be down, which this handler guarantees, and lets the
        ' whole window be dragged by any point on it.
        DragMove()
    End Sub

    ''' <summary>
    ''' Picks one label set by Generals.CurrentLanguage; a language not listed here leaves the texts
    ''' and flow direction from the XAML unchanged.
    ''' </summary>
    Private Sub CheckOption()
        Select Case Generals.CurrentLanguage
            Case Generals.ProgramLanguage.Arabic
                ArabicReports()
            Case Generals.ProgramLanguage.English
                EnglishReports()
            Case Generals.ProgramLanguage.French
                FrenchReports()
            Case Generals.ProgramLanguage.Russian
                RussianReports()
        End Select
    End Sub

    ''' <summary>
    ''' Arabic only flips the invoice to right-to-left and keeps the XAML texts.
    ''' </summary>
    Friend Sub ArabicReports()
        InvoiceGrid.FlowDirection = FlowDirection.RightToLeft
    End Sub

    ''' <summary>
    ''' Column headers and check-box captions come from the Descipline resources; two headers are
    ''' blanked so those columns print without a title.
    ''' </summary>
    Friend Sub EnglishReports()
        ItemName2960180.Header = Descipline.Insur5
        InvoiceGrid.FlowDirection = FlowDirection.LeftToRight
        ItemName2178124.Header = ""
        GridViewDataColumn1999516876.Header = ""
        DNm.Content = Descipline.DNm
        PNm.Content = Descipline.PNm
        NO.Content = Descipline.NowNo
        OrientationCheckBox.Content = Descipline.Landcape
        NId.Content = Descipline.NowDate
        ItemName2960182.Header = Descipline.Insur4
        ItemNameInsur.Header = Descipline.Insur
        ItemName2960183.Header = Descipline.Insur1
        DoctorName.Content = Descipline.lblDoctor
        ItemNameTVA.Header = Descipline.Ins
        ItemNametrtTot.Header = Descipline.Insur2
        TreatCheckBox.Content = Descipline.SeqT
        DoctoCheckBox.Content = Descipline.TreaName
        IDoctorCheckBox.Content = Descipline.TreaCode
        TDateCheckBox.Content = Descipline.DateT
        TCostCheckBox.Content = Descipline.TreatPrice
        DiscoCheckBox.Content = Descipline.Discount
        AcNbrCheckBox.Content = Descipline.AccountNumber
        ReceiCheckBox.Content = Descipline.Receipt
        tvaCheckBox.Content = Descipline.toxeParzone
        tvaregCheckBox.Content = Descipline.VatReg
        DuesCheckBox.Content = Descipline.Dues

    End Sub

    ''' <summary>
    ''' Same texts as English except the orientation check box, which keeps its XAML caption.
    ''' </summary>
    Friend Sub FrenchReports()

        ItemName2960180.Header = Descipline.Insur5
        ItemName2178124.Header = ""
        DNm.Content = Descipline.DNm
        PNm.Content = Descipline.PNm
        NO.Content = Descipline.NowNo
        InvoiceGrid.FlowDirection = FlowDirection.LeftToRight
        GridViewDataColumn1999516876.Header = ""
        NId.Content = Descipline.NowDate
        ItemName2960182.Header = Descipline.Insur4
        ItemNameInsur.Header = Descipline.Insur
        ItemName2960183.Header = Descipline.Insur1
        DoctorName.Content = Descipline.lblDoctor
        ItemNameTVA.Header = Descipline.Ins
        ItemNametrtTot.Header = Descipline.Insur2
        TreatCheckBox.Content = Descipline.SeqT
        DoctoCheckBox.Content = Descipline.TreaName
        IDoctorCheckBox.Content = Descipline.TreaCode
        TDateCheckBox.Content = Descipline.DateT
        TCostCheckBox.Content = Descipline.TreatPrice
        DiscoCheckBox.Content = Descipline.Discount
        AcNbrCheckBox.Content = Descipline.AccountNumber
        ReceiCheckBox.Content = Descipline.Receipt
        tvaCheckBox.Content = Descipline.toxeParzone
        tvaregCheckBox.Content = Descipline.VatReg
        DuesCheckBox.Content = Descipline.Dues


    End Sub
    ''' <summary>
    ''' Like French, but the ItemName2960183 header is also left with its XAML text.
    ''' </summary>
    Friend Sub RussianReports()
        ItemName2960180.Header = Descipline.Insur5
        ItemName2178124.Header = ""
        DNm.Content = Descipline.DNm
        PNm.Content = Descipline.PNm
        NO.Content = Descipline.NowNo
        InvoiceGrid.FlowDirection = FlowDirection.LeftToRight
        GridViewDataColumn1999516876.Header = ""
        NId.Content = Descipline.NowDate
        ItemName2960182.Header = Descipline.Insur4
        ItemNameInsur.Header = Descipline.Insur
        DoctorName.Content = Descipline.lblDoctor
        ItemNameTVA.Header = Descipline.Ins
        ItemNametrtTot.Header = Descipline.Insur2
        TreatCheckBox.Content = Descipline.SeqT
        DoctoCheckBox.Content = Descipline.TreaName
        IDoctorCheckBox.Content = Descipline.TreaCode
        TDateCheckBox.Content = Descipline.DateT
        TCostCheckBox.Content = Descipline.TreatPrice
        DiscoCheckBox.Content = Descipline.Discount
        AcNbrCheckBox.Content = Descipline.AccountNumber
        ReceiCheckBox.Content = Descipline.Receipt
        tvaCheckBox.Content = Descipline.toxeParzone
        tvaregCheckBox.Content = Descipline.VatReg
        DuesCheckBox.Content = Descipline.Dues

    End Sub
    Private Sub PreviewBtn_Click(sender As Object, e As RoutedEventArgs) Handles PreviewBtn.Click

        ApplyPrintBtn_Click(sender, e)

    End Sub

    Private Sub INfStackLoaded(sender As Object, e As RoutedEventArgs)

        ' The panel's Tag carries its transaction; rows without an insurance id are left
        ' untouched.
        Dim TItems As TrtTransaction = CType(CType(sender, StackPanel).Tag, TrtTransaction)
        If TItems.InsuranceId.HasValue Then
            Dim ValId As Integer = TItems.InsuranceId.Value
            'Get the bias which maybe be not the selected invoice because of item templating proccess
            Dim CurrentBias As Bias = If(CoveredItems IsNot Nothing, CoveredItems.Where(Function(b) b.Id = ValId).Select(Function(b) b).FirstOrDefault(), Generals.db.Bias.Where(Function(c) c.Id = ValId).Select(Function(d) d).FirstOrDefault())

            For Each child_container As Object In CType(sender, StackPanel).Children
                ' The call is late-bound on Object, so every child of the panel has to expose an
                ' UpdateBiasInfo method that takes one argument, or the call fails at run time.
                child_container.UpdateBiasInfo(CurrentBias)
            Next
        End If

    End Sub

    Private Sub tabcontrol_SelectionChanged(sender As Object, e As Telerik.Windows.Controls.RadSelectionChangedEventArgs) Handles tabcontrol.SelectionChanged
        Dim selectedTab As Telerik.Windows.Controls.RadTabItem = CType(CType(e.Source, Telerik.Windows.Controls.RadTabControl).SelectedItem, Telerik.Windows.Controls.RadTabItem)
        If selectedTab IsNot Nothing Then
            Try
                ' Tab 0 is the fixed invoice grid; any other tab carries the id of its design in
                ' Tag.
                If tabcontrol.SelectedIndex = 0 Then
                    PrintGrid = InvoiceGrid
                Else
                    Dim SelectedDesignId As Integer = CInt(selectedTab.Tag)
                    Dim currentViewInvoiceDesign As InvoiceDesign = DesignView.Cast(Of Object).Select(Function(inv) CType(inv, InvoiceDesign)).Where(Function(p) p.Id = SelectedDesignId).FirstOrDefault()
                    If currentViewInvoiceDesign IsNot Nothing Then
                        ' Moving the current item fires DesignView_CurrentChanged, which must
                        ' happen before the canvas is rebuilt so TempInvoiceElements holds the
                        ' selected design's elements.
                        Dim invcasse As Boolean = DesignView.MoveCurrentTo(currentViewInvoiceDesign)
                    End If
                    PrintGrid = InvoiceDocument
                    BindUserControlToTempInvoiceElements()
                End If
            Catch ex As Exception
                WriteLog(323, ex.Message, "")
            End Try

        End If
    End Sub


    ''' <summary>
    ''' The grid gets the list reference held at load time. Assigning Trx later does not rebind
    ''' grids that have already loaded.
    ''' </summary>
    Private Sub TransactionContext_Loaded(sender As Object, e As RoutedEventArgs)
        CType(sender, Telerik.Windows.Controls.RadGridView).DataContext = Trx
    End Sub


    Private Sub RadButton_Click(sender As Object, e As RoutedEventArgs)
    End Sub


    Dim lastinvoice As Boolean = False
    Private Sub RadComboBox_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        BindUserControlToTempInvoiceElements()
    End Sub
    Private Sub RadComboBox_GotFocus(sender As Object, e As RoutedEventArgs)
        ' Focusing the design combo box switches to the second tab, which routes through
        ' tabcontrol_SelectionChanged and the design layout.
        tabcontrol.SelectedIndex = 1
    End Sub
    ''' <summary>
    ''' Rebuilds the design canvas; it does nothing before the window is loaded or while DesignView
    ''' is unset, and PrintGrid switches to the design only when the current design has an element
    ''' list.
    ''' </summary>
    Private Sub BindUserControlToTempInvoiceElements()
        If IsLoaded Then
            If Not IsNothing(DesignView) Then

                DesignerCanvas.Children.Clear()
                If TempInvoiceElements IsNot Nothing Then
                    For Each TemplateElement As InvoiceElement In TempInvoiceElements
                        Dim ElementName As String = TemplateElement.ElementName
                        ' Each element gets a resizable wrapper whose style must exist in the main
                        ' window's resources, or FindResource throws.
                        Dim ic As New ContentControl() With {.Content = TemplateElement, .Style = CType(Application.Current.MainWindow.FindResource("ResizeDecoratorContentControl"), Style)}

                        ' The control to show is matched by its Name against the element's
                        ' ElementName in the list box that is the document's second child; when
                        ' none matches, the wrapper keeps the InvoiceElement itself as content.
                        Dim value As Object = CType(InvoiceDocument.Children(1), Telerik.Windows.Controls.RadListBox).Items.Cast(Of Object).Where(Function(l) l.Name = ElementName).Select(Function(m) m).FirstOrDefault()

                        If value IsNot Nothing Then

                            ' The Label branch builds a new control with the content copied
                            ' in. The grid, TextBlock and barcode branches put a serialized copy
                            ' of the list's instance into the ContentControl.
                            If TypeOf value Is Label Then
                                Dim ElementLabel As New Label With {.Content = value.Content, .IsHitTestVisible = False, .Foreground = Brushes.Black}
                                ElementLabel.FlowDirection = FlowDirection.RightToLeft
                                ElementLabel.Content = CType(value, Label).Content
                                ic.Content = ElementLabel
                            ElseIf TypeOf value Is Telerik.Windows.Controls.RadGridView Then
                                Dim gridView = New Telerik.Windows.Controls.RadGridView()
                                ' Writing the control out as XAML and parsing it back gives a
                                ' separate instance, since a WPF element can have only one parent
                                ' and the original stays in the list box.
                                gridView = CType(XamlReader.Parse(XamlWriter.Save(value)), Telerik.Windows.Controls.RadGridView)
                                gridView.IsHitTestVisible = False
                                gridView.FlowDirection = FlowDirection.RightToLeft
                                ic.Content = gridView
                            ElseIf TypeOf value Is TextBlock Then
                                Dim textBox = New TextBlock()
                                textBox = CType(XamlReader.Parse(XamlWriter.Save(value)), TextBlock)
                                textBox.IsHitTestVisible = False
                                textBox.FlowDirection = FlowDirection.RightToLeft
                                ic.Content = textBox
                            ElseIf TypeOf value Is Telerik.Windows.Controls.RadBarcode Then
                                Dim textBox = New Telerik.Windows.Controls.RadBarcode()
                                textBox = CType(XamlReader.Parse(XamlWriter.Save(value)), Telerik.Windows.Controls.RadBarcode)
                                textBox.IsHitTestVisible = False
                                textBox.FlowDirection = FlowDirection.RightToLeft
                                ic.Content = textBox
                            End If
                        End If


                        ' Every wrapper, matched or not, gets the shared element context menu and
                        ' is added to the canvas that is the document's first child.
                        ic.ContextMenu = CType(Application.Current.MainWindow.FindResource("ElementContext"), ContextMenu)
                        Dim mybool As Integer = CType(InvoiceDocument.Children(0), Canvas).Children.Add(ic)
                    Next

                    PrintGrid = InvoiceDocument
                End If
            End If
        End If


        lastinvoice = True
    End Sub
    Private Sub VatRegNum_Loaded(sender As Object, e As RoutedEventArgs)
        ' Header texts in these Loaded handlers are read from Generals.Settings each time the
        ' control loads.
        CType(sender, TextBlock).Text = Generals.Settings.VATtoInvoice
    End Sub

    Private Sub TST_Loaded(sender As Object, e As RoutedEventArgs) Handles TST.Loaded
        CType(sender, Telerik.Windows.Controls.RadGridView).DataContext = Trx
    End Sub

    Private Sub ClinicName_Loaded(sender As Object, e As RoutedEventArgs) Handles CN.Loaded
        CType(sender, TextBlock).Text = Generals.Settings.clinicn
    End Sub

    Private Sub clinicad_Loaded(sender As Object, e As RoutedEventArgs) Handles CA.Loaded
        CType(sender, TextBlock).Text = Generals.Settings.clinicad
    End Sub

    Private Sub clinicph_Loaded(sender As Object, e As RoutedEventArgs) Handles CPH.Loaded
        CType(sender, TextBlock).Text = Generals.Settings.clinicph
    End Sub

    Private Sub clinicwww_Loaded(sender As Object, e As RoutedEventArgs) Handles CWb.Loaded
        CType(sender, TextBlock).Text = Generals.Settings.clinicwww
    End Sub

    Private Sub PayType_Loaded(sender As Object, e As RoutedEventArgs) Handles PyT.Loaded
        CType(sender, TextBlock).Text = TemplChange
    End Sub

    Private Sub CMP_Loaded(sender As Object, e As RoutedEventArgs) Handles CMP.Loaded
        Dim DoctorClinicId As Integer?
        Dim x As String = ""
        ' Two-step lookup: the worker whose Id equals ClinicIdd gives a ClinicID, and the worker
        ' with that Id gives the name; with ClinicIdd 5 and worker 5 holding ClinicID 2, the text
        ' is worker 2's FullName, and it stays empty when worker 5 is absent.
        DoctorClinicId = CLINIC_DOCTORS.Where(Function(gs) gs.Id = ClinicIdd).Select(Function(gs) gs.ClinicID).FirstOrDefault()
        If Not IsNothing(DoctorClinicId) Then
            x = CLINIC_DOCTORS.Where(Function(gr) gr.Id = DoctorClinicId).Select(Function(dr) dr.FullName).FirstOrDefault()
        End If

        CType(sender, TextBlock).Text = x

    End Sub

    Private Sub PKG_Loaded(sender As Object, e As RoutedEventArgs) Handles PKG.Loaded
        Try


            Dim SpecializationId As Integer?
            Dim x As String = ""
            ' The worker whose Id equals ClinicIdd gives a SpecializationId, which is then matched
            ' against TreatPlan ids to get the plan name.
            SpecializationId = CLINIC_DOCTORS.Where(Function(doctor) doctor.Id = ClinicIdd).Select(Function(doctor) doctor.SpecializationId).FirstOrDefault()
            If Not IsNothing(SpecializationId) Then
                x = Generals.db.TreatPlan.Where(Function(plan) plan.Id = SpecializationId).Select(Function(f) f.Name).FirstOrDefault()
            End If
            CType(sender, TextBlock).Text = x
        Catch ex As Exception
        End Try


    End Sub

    Private Sub OrientationCheckBox_Checked(sender As Object, e As RoutedEventArgs)
    End Sub
    Private Sub OrientationCheckBox_Unchecked(sender As Object, e As RoutedEventArgs)
    End Sub

    Private Sub QRCode_Loaded(sender As Object, e As RoutedEventArgs)

        Try
            ' QrCodingSto already handles ArgumentOutOfRangeException, so the barcode is set
            ' visible in both branches even when its text is empty.
            CType(sender, Telerik.Windows.Controls.RadBarcode).Text = QrCodingSto(Pts)
            CType(sender, Telerik.Windows.Controls.RadBarcode).Visibility = Visibility.Visible
        Catch ex As ArgumentOutOfRangeException
            CType(sender, Telerik.Windows.Controls.RadBarcode).Text = String.Empty
            CType(sender, Telerik.Windows.Controls.RadBarcode).Visibility = Visibility.Visible
        End Try
    End Sub

    Private Sub CloseBtn_Click(sender As Object, e As RoutedEventArgs) Handles CloseBtn.Click

        ' Setting DialogResult closes the window as rejected, unlike the accepted result that
        ' printing sets when PrintMe is on.
        Me.DialogResult = False
    End Sub
End Class
