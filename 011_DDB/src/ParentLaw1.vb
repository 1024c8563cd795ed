Imports System.Collections.ObjectModel
''' <summary>
''' Holds an integer Id, a string Pname and an ObservableCollection of Law1 items that starts empty;
''' Id and Pname start as 0 and Nothing.
''' </summary>
Public Class ParentLaw1

    ''' <summary>
    ''' Creates the collection so Law1 is never Nothing on a new instance.
    ''' </summary>
    Sub New()
        _Law1 = New System.Collections.ObjectModel.ObservableCollection(Of Law1)
    End Sub

    Private _Id As Integer
    Public Property Id() As Integer
        Get
            Return _Id
        End Get
        Set(ByVal value As Integer)
            _Id = value
        End Set
    End Property

    Private _Pname As String
    Public Property Pname() As String
        Get
            Return _Pname
        End Get
        Set(ByVal value As String)
            _Pname = value
        End Set
    End Property

    Private _Law1 As ObservableCollection(Of Law1)
    ''' <summary>
    ''' The setter swaps the whole collection instance, so any code holding the old instance or
    ''' handling its CollectionChanged event keeps seeing the old list, not the new one.
    ''' </summary>
    Public Overridable Property Law1() As ObservableCollection(Of Law1)
        Get
            Return _Law1
        End Get
        Set(ByVal value As ObservableCollection(Of Law1))
            _Law1 = value
        End Set
    End Property

End Class
