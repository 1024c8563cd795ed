''' <summary>
''' Holds an employee's record on top of the People base, with schooling, login, share, job-status
''' and many settings fields. Only AccType raises PropertyChanged, so UI bindings refresh for that
''' property alone. Several alias properties read and write the same storage: USER_NAME and UserName
''' both map to UN, and PASSWORD and UserPassWord both map to KS. UsrrId and WID both return
''' PersonId. Those alias setters are marked NotMapped, so each value is persisted only once, in its
''' backing property. CREATEIMAGEFILE copies a picture into the shared pictures folder and points
''' PhotoURI at the copy.
''' </summary>
Public Class Worker
    Inherits People
    Implements System.ComponentModel.INotifyPropertyChanged


    Public Sub New()
        ' The constructor creates an empty collection, so Paychecks is not Nothing on a freshly
        ' built Worker unless it is later reassigned.
        Me.Paychecks = New ObjectModel.ObservableCollection(Of Paycheck)
    End Sub
    Public Property hischool As String

    Public Property college As String

    Public Property birthdate As String

    Public Property birthplace As String

    Public Property Timy As Date?

    Public Property defR As Integer?

    Public Property UN As String

    Public Property KS As String

    Public Property SharePerc As Integer?

    Public Property ShareMin As Integer?

    Public Property ShareOpt As Integer?

    Public Property inJob As Boolean?

    Public Property EndJobDate As Date?

    Private _AccType As Integer?
    Public Property AccType As Integer?
        Set(value As Integer?)
            _AccType = value
            ' Raising the event after the field is stored lets listeners read the new value when
            ' they handle the event.
            Me.SetProperty(NameOf(AccType))
        End Set
        Get
            Return _AccType
        End Get
    End Property


#Region "Relacion"
    Public Overridable Property Paychecks As ObjectModel.ObservableCollection(Of Paycheck)
#End Region
#Region "Property_changed"
    ''' <summary>
    ''' The event is Private but is bound to the interface, so listeners subscribe through
    ''' INotifyPropertyChanged rather than through Worker directly.
    ''' </summary>
    Private Event PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs) Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    Private Sub SetProperty(Optional p As String = "")
        RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(p))
    End Sub
#End Region


#Region "names other code uses"
    Public Property Role As String
    Public Property TemplateID As Integer?
    Public Property UserType As Integer?
    Public Property LastSeen As Date?
    Public Property Ord As Integer?
    Public Property RoomId As Integer?
    Public Property IsDefaultOutsidedayget As Integer?
    Public Property SeqId As Integer?
    Public Property AutoKey As String
    ''' <summary>
    ''' This property and WID are read-only views of the inherited PersonId, so setting PersonId
    ''' changes both.
    ''' </summary>
    Public ReadOnly Property UsrrId As Integer
        Get
            Return PersonId
        End Get
    End Property
    Public ReadOnly Property WID As Integer
        Get
            Return PersonId
        End Get
    End Property
    Public ReadOnly Property W_DISPLAYNAME As String
        Get
            Return name
        End Get
    End Property
    ''' <summary>
    ''' NotMapped keeps this alias out of the stored schema, and the value is saved through UN
    ''' instead.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property USER_NAME As String
        Get
            Return UN
        End Get
        Set(value As String)
            UN = value
        End Set
    End Property
    ''' <summary>
    ''' This property and UserPassWord read and write the same KS value, so a change through either
    ''' one is seen by the other.
    ''' </summary>
    <DataAnnotations.Schema.NotMapped>
    Public Property PASSWORD As String
        Get
            Return KS
        End Get
        Set(value As String)
            KS = value
        End Set
    End Property
    Public Property WorkerTypeN As Integer?
    Public Property RoleId As Integer?
    Public Property IsDoctor As Integer?
    Public Property pbICD10Id As Integer?
    Public Property ISSYSadmin As Boolean?
    Public Property IsParnter As Integer?
    Public Property Typg As String
    Public Property Typeg As Integer?
    Public Property UserMApping As String
    Public Property Avatar As String
    Public Property PermGr As Integer?
    Public Property ActiveStatus As Integer?
    Public Property DeActiveDate As Date?
    Public Property DisplayName As Integer?
    Public Property DefualtCashBox As Integer?
    Public Property MaxDiscountAsAccountantSale As Integer?
    <DataAnnotations.Schema.NotMapped>
    Public Property UserName As String
        Get
            Return UN
        End Get
        Set(value As String)
            UN = value
        End Set
    End Property
    <DataAnnotations.Schema.NotMapped>
    Public Property UserPassWord As String
        Get
            Return KS
        End Get
        Set(value As String)
            KS = value
        End Set
    End Property

    ''' <summary>True for the signed-in worker.</summary>
    Public ReadOnly Property IsCurrentUser As Boolean
        Get
            ' The value is computed on each read, so it follows Generals.CurrentUserId when the
            ' signed-in user changes.
            Return PersonId = Generals.CurrentUserId
        End Get
    End Property

    ''' <summary>
    ''' Copies the picture at path into the pictures folder and makes it the worker's photo;
    ''' Nothing clears the photo.
    ''' </summary>
    Public Sub CREATEIMAGEFILE(path As String)
        If path Is Nothing Then
            PhotoURI = Nothing
        Else
            ' Only the file name is kept, so C:\a\me.jpg becomes dcPics\me.jpg, and two workers
            ' whose pictures share a file name end up pointing at the same target.
            Dim target As String = IO.Path.Combine(Generals.dcPics, IO.Path.GetFileName(path))
            ' Overwrite is True, so an existing file with that name in the pictures folder is
            ' replaced; if the copy throws, PhotoURI is left unchanged because it is assigned only
            ' afterwards.
            IO.File.Copy(path, target, True)
            PhotoURI = target
        End If
    End Sub

    ''' <summary>
    ''' This property is a read-only view of the inherited Active value.
    ''' </summary>
    Public ReadOnly Property StateN As Integer?
        Get
            Return Active
        End Get
    End Property
#End Region
    Public Property ShareType As Integer?
    Public Property ClinicID As Integer?
    Public Property SpecializationId As Integer?
End Class
