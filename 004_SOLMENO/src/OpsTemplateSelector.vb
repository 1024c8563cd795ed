' Picks a WPF data template for an item by its runtime type, from six templates that XAML or code
' supplies through the selector's properties. Each property reads and writes a private field, and
' SelectTemplate reads those fields directly, so a template must be assigned before items are
' shown or that type gets Nothing.
Imports System.Windows
Imports System.Windows.Controls

Public Class OpsTemplateSelector
    Inherits DataTemplateSelector

    ''' <summary>
    ''' Types are tested in this order and the first match wins; any other object, Nothing included,
    ''' gets ICTemplate.
    ''' </summary>
    Public Overrides Function SelectTemplate(item As Object, container As DependencyObject) As DataTemplate
        If TypeOf item Is DDB.Appointment Then
            Return AppiTemplate
        ElseIf TypeOf item Is DDB.Person Then
            Return InfecTemplate
        ElseIf TypeOf item Is DDB.Session Then
            Return PXappoint
        ElseIf TypeOf item Is DDB.Staff Then
            Return PeopleTemplate
        ElseIf TypeOf item Is DDB.User Then
            Return UserTemplate
        Else
            Return ICTemplate
        End If
    End Function
    ''' <summary>
    ''' Property names differ from their fields (AppiTemplaty writes AppiTemplate), so XAML must use
    ''' the names exactly as spelled here.
    ''' </summary>
    Public Property AppiTemplaty As DataTemplate
        Set(ByVal value As DataTemplate)
            AppiTemplate = value
        End Set
        Get
            Return AppiTemplate
        End Get
    End Property
    Public Property InfecTemplaty As DataTemplate
        Set(ByVal value As DataTemplate)
            InfecTemplate = value
        End Set
        Get
            Return InfecTemplate
        End Get
    End Property
    Public Property PXappointy As DataTemplate
        Set(ByVal value As DataTemplate)
            PXappoint = value
        End Set
        Get
            Return PXappoint
        End Get
    End Property
    Public Property PeopleTemplatey As DataTemplate
        Set(ByVal value As DataTemplate)
            PeopleTemplate = value
        End Set
        Get
            Return PeopleTemplate
        End Get
    End Property
    Public Property UserTemplatey As DataTemplate
        Set(ByVal value As DataTemplate)
            UserTemplate = value
        End Set
        Get
            Return UserTemplate
        End Get
    End Property
    Public Property ICy As DataTemplate
        Set(ByVal value As DataTemplate)
            ICTemplate = value
        End Set
        Get
            Return ICTemplate
        End Get
    End Property
    ''' <summary>
    ''' Backing fields; each stays Nothing until its property is set.
    ''' </summary>
    Dim AppiTemplate As DataTemplate
    Dim InfecTemplate As DataTemplate
    Dim PXappoint As DataTemplate
    Dim PeopleTemplate As DataTemplate
    Dim UserTemplate As DataTemplate
    Dim ICTemplate As DataTemplate
End Class
