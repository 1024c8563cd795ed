' Holds the state a bound view reads: the index of the selected view and four status values of
' types from Generals. Each setter stores the new value in its backing field, then calls
' OnPropertyChanged, inherited from Telerik's ViewModelBase, with the property's name so that
' bound controls re-read it.
Imports System.ComponentModel
Imports Telerik.Windows.Controls

Public Class SqlInstallerVM
    Inherits ViewModelBase

    Private Pr_SQLStatus As Generals.SQLStatus
    Private Pr_RegStatus As Generals.RegStatus
    Private Pr_OfferStatus As Generals.OfferStatus
    Private Pr_DataEntryStatus As Generals.DataEntryStatus
    ''' <summary>
    ''' SelectedView starts at 0, while the four status fields start at the default value of their
    ''' types.
    ''' </summary>
    Private Pr_SelectedView As Integer = 0

    Public Property SelectedView() As Integer
        Get
            Return Pr_SelectedView
        End Get
        Set(ByVal value As Integer)
            Pr_SelectedView = value
            ' The string passed must match the property name exactly, or bindings to the property
            ' will not refresh.
            OnPropertyChanged("SelectedView")
        End Set
    End Property

    Public Property SQLStatus() As Generals.SQLStatus
        Get
            Return Pr_SQLStatus
        End Get
        Set(ByVal value As Generals.SQLStatus)
            ' The setter makes no equality check, so assigning the current value still raises a
            ' change notification.
            Pr_SQLStatus = value
            OnPropertyChanged("SQLStatus")
        End Set
    End Property

    Public Property RegStatus() As Generals.RegStatus
        Get
            Return Pr_RegStatus
        End Get
        Set(ByVal value As Generals.RegStatus)
            Pr_RegStatus = value
            OnPropertyChanged("RegStatus")
        End Set
    End Property

    Public Property OfferStatus() As Generals.OfferStatus
        Get
            Return Pr_OfferStatus
        End Get
        Set(ByVal value As Generals.OfferStatus)
            Pr_OfferStatus = value
            OnPropertyChanged("OfferStatus")
        End Set
    End Property

    Public Property DataEntryStatus() As Generals.DataEntryStatus
        Get
            Return Pr_DataEntryStatus
        End Get
        Set(ByVal value As Generals.DataEntryStatus)
            Pr_DataEntryStatus = value
            OnPropertyChanged("DataEntryStatus")
        End Set
    End Property
End Class
