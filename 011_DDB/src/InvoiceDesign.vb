Imports System.ComponentModel.DataAnnotations
Partial Public Class InvoiceDesign

    ''' <summary>
    ''' Key makes Id the primary key, so two designs can never share an Id value.
    ''' </summary>
    <Key>
    Public Property Id As Integer
    ''' <summary>
    ''' Every setting below except the strings may be Nothing, so readers must check HasValue or
    ''' supply a default before using it.
    ''' </summary>
    Public Property DocumentType As Nullable(Of Integer)
    Public Property DocumentName As String
    Public Property BluePrintPath As String
    Public Property DWidth As Nullable(Of Double)
    Public Property DHeight As Nullable(Of Double)

    Public Property DefaultDesign As Nullable(Of Boolean)
    Public Property Drotation As Nullable(Of Integer)
    Public Property PageType As Nullable(Of Integer)
    Public Property Dangle As Nullable(Of Integer)
    ''' <summary>
    ''' New makes the collection usable before the design is saved; Overridable lets Entity
    ''' Framework lazy-load the elements.
    ''' </summary>
    Public Overridable Property InvoiceElement As New ObjectModel.ObservableCollection(Of InvoiceElement)
    ''' <summary>
    ''' NotMapped keeps this read-only alias out of the database schema; it returns the same
    ''' collection instance as InvoiceElement, so edits through either name change the same
    ''' elements.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public ReadOnly Property InvoiceElements As ObjectModel.ObservableCollection(Of InvoiceElement)
        Get
            Return InvoiceElement
        End Get
    End Property
    Public Property Copies As Nullable(Of Integer)
    Public Property Scale As Nullable(Of Double)
End Class
