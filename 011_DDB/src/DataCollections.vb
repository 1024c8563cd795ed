' Shared, application-wide holders for data views and collections, with a few lookups over them.
' Several view objects are created once as shared properties, while the treatment, diagnosis and
' settings holders start empty until other code assigns them. The read-only aliases read through
' PeopleView and Generals.db each time they are called, so they follow whatever those currently
' hold. The coinsurance lookup reloads its rows from Generals.db before each search, and
' InfectedItemsSource reloads diagnosis items from Generals.dbs only when asked.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Data.Entity
Imports DDB.DataClasses

Public Class DataCollections
    Implements INotifyPropertyChanged

    Public Shared Property PeopleView As New PeopleV
    Public Shared Property AppointmentsView As New AppointmentsV
    Public Shared Property PermView As New PermV
    Public Shared Property NotifyView As New NotificationModel
    Public Shared Property PicsData As New PicV
    Public Shared Property DrugsData As New DrugV
    Public Shared Property SickNPresView As New SickNPersV
    ''' <summary>
    ''' These three have no New, so they stay Nothing until other code assigns them.
    ''' </summary>
    Public Shared Property TreatType1Data As TreatType1V
    Public Shared Property InfectionTypes1Data As InfectionTypes1V
    Public Shared Property Settingsview As S1V
    Public Shared InfectedItemsView As New ObservableCollection(Of InfectionItems1)
    Public Shared TreatmentNameView As New ObservableCollection(Of Treatment1)
    Public Shared MCoinsurance As New ObservableCollection(Of Coinsurance)

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

    Public Shared Property Settingy As S1

    ' The names other parts use for these holders
    Public Shared ReadOnly Property Notification As NotificationModel
        Get
            Return NotifyView
        End Get
    End Property
    Public Shared ReadOnly Property Context As DDB1Entities
        Get
            ' Returns whatever Generals.db holds at the moment of the call, not a copy taken
            ' earlier.
            Return Generals.db
        End Get
    End Property
    Public Shared ReadOnly Property PatiantsView As ObservableCollection(Of Patiants)
        Get
            Return PeopleView.Patiants
        End Get
    End Property
    Public Shared ReadOnly Property docs As ObservableCollection(Of Worker)
        Get
            Return PeopleView.Workers
        End Get
    End Property
    ''' <summary>The tooth grid the patient card shows, set by the card.</summary>
    Public Shared Property ToothGrid As System.Windows.Controls.Primitives.Selector
    Public Shared Property InfectedItems As New InfectedItemsSource

    ''' <summary>The treatment steps (1 to 9) and their names from the string table.</summary>
    Public Shared Function GetAllStats() As List(Of STat)
        ' Each step number i from 1 to 9 is paired with its name looked up by the key "STat" plus
        ' i; for example, 3 gives STeps 3 and the name stored under "STat3".
        Return Enumerable.Range(1, 9).Select(Function(i) New STat With {.STeps = i, .name = StringTable.Lookup("STat" & i)}).ToList()
    End Function

    Public Shared Function GetDefaultFee(treatmentId As Integer)
        ' Only treatments that have a fee are considered, and the first one found wins; with no
        ' match, FirstOrDefault returns the default value.
        Return (From i In TreatmentNameView Where i.TreatmentId = treatmentId And i.DefaultFee IsNot Nothing Select i.DefaultFee).FirstOrDefault
    End Function

    Public Shared Function GetTreatmentCoinsurace(trtPlnId As Integer, treatmentId As Integer) As Integer
        ' Load pulls every coinsurance row into the context's cache, and MCoinsurance then points
        ' at that Local collection, replacing any earlier one.
        With Generals.db.Coinsurances
            .Load()
            MCoinsurance = .Local
        End With
        ' A row matches only when its treatment, its plan detail id and its TranOrDonDateCoin flag
        ' all fit.
        Dim coinsurance = (From i In MCoinsurance Where i.TreatmentId = treatmentId And i.TrtPlnDtl.TrtPlnDtlId = trtPlnId And i.TranOrDonDateCoin Select i).FirstOrDefault
        If coinsurance IsNot Nothing Then
            If coinsurance.Contract IsNot Nothing Then
                If coinsurance.Contract.TotalAssuredAmount >= 0 Then
                    ' For a contract with id 4 and a non-negative assured amount, this returns 5;
                    ' any other case falls through to 0.
                    Return coinsurance.Contract.ContractId + 1
                End If
            End If
        End If
        Return 0
    End Function
    Public Shared Sub LoadingData()

        Using db As New DDB1Entities
            ' Include fetches each person's details, and their content, in the same query.
            Dim peoples = db.People.Include(Function(p) p.PPLDetails.Select(Function(c) c.Content)).ToList
            Dim tests = db.Companies.OfType(Of Company).Include(Function(p) p.Contracts).ToList

            Dim company = db.Companies.OfType(Of Company).Include(Function(p) p.Contracts).ToList()

            Dim sampleList = db.People.OfType(Of Pers).OrderBy(Function(s) s.EMEchange).ToList
        End Using

    End Sub


End Class

''' <summary>A treatment step and its name.</summary>
Public Class STat
    Public Property STeps As Integer
    Public Property name As String
End Class

''' <summary>The diagnosis items of the dictionaries database, reloaded on demand.</summary>
Public Class InfectedItemsSource
    Public Property View As New ObservableCollection(Of InfectionItems1)
    Public Sub Refresh(force As Boolean)
        ' Does nothing when there is no dictionaries context, or when items are already loaded and
        ' force is False.
        If Generals.dbs Is Nothing OrElse (View.Count > 0 AndAlso Not force) Then Return
        ' View is replaced with a new collection rather than filled in place, so anything holding
        ' the old View keeps the old items.
        View = New ObservableCollection(Of InfectionItems1)(Generals.dbs.InfectionItems1.ToList())
    End Sub
End Class
