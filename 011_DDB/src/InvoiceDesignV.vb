' Loads all invoice designs and elements, then mirrors them into two observable collections and
' writes edits in those collections back to the data context. Source clears both collections
' first; a clear raises a Reset, which both handlers ignore, so no rows are deleted. The loaded
' items are then added back, and since they already carry nonzero IDs the Add handlers skip them.
' Only designs with at least one element whose InvoiceDesignId is above zero enter this
' collection, while InvElements gets every element.
Imports System.Collections.ObjectModel
Imports System.Collections.Specialized
Imports System.Data.Entity

Public Class InvoiceDesignV
    Inherits ObservableCollection(Of InvoiceDesign)

    Sub New()
        _InvElements = New ObservableCollection(Of InvoiceElement)
    End Sub

    Public Sub Source()

        Clear()
        InvElements.Clear()

        db.InvoiceDesigns.Load()
        db.InvoiceElements.Load()

        Dim IDC As ObservableCollection(Of InvoiceDesign) = db.InvoiceDesigns.Local
        Dim IEC As ObservableCollection(Of InvoiceElement) = db.InvoiceElements.Local

        ' A design with no elements, or whose elements all have InvoiceDesignId 0 or less, is left
        ' out.
        For Each ID As InvoiceDesign In IDC.AsEnumerable().Where(Function(x) x.InvoiceElements.Any(Function(y) y.InvoiceDesignId > 0))
            Add(ID)
        Next

        For Each IE As InvoiceElement In IEC
            _InvElements.Add(IE)
        Next
    End Sub

    'Collection changed ży se pokreńe na dodati i brisati redovi
    Private Sub _InvDesignCollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs) Handles MyBase.CollectionChanged

        If db Is Nothing = False Then

            Dim tmpHasChanges As Boolean = False

            Select Case e.Action
                Case NotifyCollectionChangedAction.Add
                    For Each ItemA In e.NewItems
                        ' An ID of 0 marks an item not yet stored; only such items are added to
                        ' the context.
                        If DirectCast(ItemA, InvoiceDesign).ID = 0 Then
                            db.InvoiceDesigns.Add(ItemA)
                            tmpHasChanges = True
                        End If
                    Next
                Case NotifyCollectionChangedAction.Remove
                    For Each ItemR As InvoiceDesign In e.OldItems
                        Dim d As InvoiceDesign = db.InvoiceDesigns.Remove(ItemR)
                        tmpHasChanges = True
                    Next
                Case NotifyCollectionChangedAction.Replace
                    ' OldItems(i) is paired with NewItems(i); the flag is not set, so a
                    ' replacement is not saved here and waits for a later save.
                    For i As Long = 0 To e.OldItems.Count - 1
                        Dim d As InvoiceDesign = db.InvoiceDesigns.Remove(e.OldItems(i))
                        Dim tt As InvoiceDesign = db.InvoiceDesigns.Add(e.NewItems(i))
                    Next

                Case NotifyCollectionChangedAction.Move
                Case NotifyCollectionChangedAction.Reset
            End Select

            If tmpHasChanges Then

                ' Changes are saved once per event, after every item in the batch has been
                ' handled.
                db.SaveChanges(47)
            End If
        End If

    End Sub

    Private WithEvents _InvElements As ObservableCollection(Of InvoiceElement)
    Property InvElements() As ObservableCollection(Of InvoiceElement)
        Get
            Return _InvElements
        End Get

        Set(ByVal Value As ObservableCollection(Of InvoiceElement))
            ' Assigning the WithEvents field moves the CollectionChanged handler to the new
            ' collection, and the old one is no longer watched.
            If _InvElements IsNot Value Then
                _InvElements = Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Follows the same add, remove and replace rules as the design handler, applied to elements.
    ''' </summary>
    Private Sub _InvElementCollectionChanged(sender As Object, e As NotifyCollectionChangedEventArgs) Handles _InvElements.CollectionChanged

        If db Is Nothing = False Then

            Dim tmpHasChanges As Boolean = False

            Select Case e.Action
                Case NotifyCollectionChangedAction.Add
                    For Each ItemA In e.NewItems
                        If DirectCast(ItemA, InvoiceElement).ID = 0 Then
                            db.InvoiceElements.Add(ItemA)
                            tmpHasChanges = True
                        End If
                    Next
                Case NotifyCollectionChangedAction.Remove
                    For Each ItemR As InvoiceElement In e.OldItems
                        Dim d As InvoiceElement = db.InvoiceElements.Remove(ItemR)
                        tmpHasChanges = True
                    Next
                Case NotifyCollectionChangedAction.Replace
                    For i As Long = 0 To e.OldItems.Count - 1
                        Dim d As InvoiceElement = db.InvoiceElements.Remove(e.OldItems(i))
                        Dim t As InvoiceElement = db.InvoiceElements.Add(e.NewItems(i))
                    Next

                Case NotifyCollectionChangedAction.Move
                Case NotifyCollectionChangedAction.Reset
            End Select

            If tmpHasChanges Then
                db.SaveChanges(130)
            End If
        End If

    End Sub
End Class
