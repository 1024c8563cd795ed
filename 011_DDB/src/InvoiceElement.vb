' Stores one element of an invoice design with optional size and position values, plus a required
' InvoiceDesignId that ForeignKey ties to the InvoiceDesign navigation property.
Imports System.ComponentModel.DataAnnotations.Schema
Imports System.ComponentModel.DataAnnotations
Partial Public Class InvoiceElement

    <Key>
    Property Id As Integer
    Property ElementName As String
    Property ElementId As String
    Property Hpixel As Nullable(Of Double)
    Property Wpixel As Nullable(Of Double)
    Property InvoiceDesignId As Integer

    <ForeignKey("InvoiceDesignId")>
    Public Overridable Property InvoiceDesign As InvoiceDesign

    Public Property XPos As Nullable(Of Double)
    Public Property YPos As Nullable(Of Double)
End Class
