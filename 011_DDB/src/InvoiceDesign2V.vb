' Keeps a list of invoice designs and a list of invoice elements for binding, and refills the
' element list with the chosen design's elements whenever the selected design changes. Source must
' run before SelectedInvoiceDesign is set, since the setter clears InvoiceElementCollection and
' that collection stays Nothing until Source assigns it. Every property setter raises
' PropertyChanged2 with an empty property name, which binding listeners read as "all properties
' changed".
Imports System.Collections.ObjectModel
Imports System.ComponentModel
Imports System.Data.Entity

Public Class InvoiceDesign2V

    Private _INV_DESIGN_COL As ObservableCollection(Of InvoiceDesign)
    ''' <summary>
    ''' Both initial selections are read from the shared views' SelectedItem when the instance is
    ''' built, so no change notification is raised and no elements are loaded for this starting
    ''' design.
    ''' </summary>
    Private _INV_DESIGN As InvoiceDesign = InvDesignV.SelectedItem


    Private _INV_ELEMENTS_COL As ObservableCollection(Of InvoiceElement)
    Private _INV_ELEMENT As InvoiceElement = ElementsV.SelectedItem

    Sub Source()
        Dim tmp1 = LocTaxRatesV.Source(db, False)
        Dim tmp2 = CurrencyV.Source(db, False)

        InvoiceDesignCollection = InvDesignV.Source(db.InvoiceDesigns)
        InvoiceElementCollection = ElementsV.Source()


    End Sub

    Property InvoiceDesignCollection() As ObservableCollection(Of InvoiceDesign)
        Get
            Return _INV_DESIGN_COL
        End Get
        Set(ByVal Value As ObservableCollection(Of InvoiceDesign))
            _INV_DESIGN_COL = Value
            OnPropertyChanged()
        End Set
    End Property

    Property SelectedInvoiceDesign() As InvoiceDesign
        Get
            Return _INV_DESIGN
        End Get
        Set(ByVal value As InvoiceDesign)
            _INV_DESIGN = value
            OnPropertyChanged()

            'Refresh elements
            InvoiceElementCollection.Clear()

            If _INV_DESIGN IsNot Nothing Then
                LoadElements(_INV_DESIGN.ID)
            End If
        End Set
    End Property

    Property InvoiceElementCollection() As ObservableCollection(Of InvoiceElement)
        Get
            Return _INV_ELEMENTS_COL
        End Get
        Set(ByVal Value As ObservableCollection(Of InvoiceElement))
            _INV_ELEMENTS_COL = Value
            OnPropertyChanged()
        End Set
    End Property

    Property SelectedElements() As InvoiceElement
        Get
            Return _INV_ELEMENT
        End Get
        Set(ByVal value As InvoiceElement)
            _INV_ELEMENT = value
            OnPropertyChanged()
        End Set
    End Property

    Private Sub LoadElements(ByVal designId As Object)
        ' AsTypeOf converts designId to the declared type of InvoiceDesignId, so the comparison in
        ' the query below is typed; the lambda is never called, it only fixes the target type.
        Dim id = AsTypeOf(Function(e As InvoiceElement) e.InvoiceDesignId, designId)
        ' ToList runs the query now, so the results are in memory before the collection is cleared
        ' and refilled.
        Dim elements As Object = db.InvoiceElements.Where(Function(x) x.InvoiceDesignId = id).ToList()

        ' The same collection instance is emptied and refilled rather than replaced, so anything
        ' bound to it keeps its reference and gets one Add notification per element.
        InvoiceElementCollection.Clear()

        For Each element As InvoiceElement In elements
            InvoiceElementCollection.Add(element)
        Next
    End Sub

    Private Shared Function AsTypeOf(Of T)(ByVal selector As Func(Of InvoiceElement, T), ByVal value As Object) As T
        ' The cast fails at run time if value does not hold a T, so passing an ID of another type
        ' throws here.
        Return CType(value, T)
    End Function


#Region " Property changer "

    Public Event PropertyChanged2 As PropertyChangedEventHandler

    Private Overloads Sub OnPropertyChanged(Optional ByVal args As String = "")
        RaiseEvent PropertyChanged2(Me, New PropertyChangedEventArgs(args))
    End Sub

#End Region

End Class
