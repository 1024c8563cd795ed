''' <summary>
''' Holds a flat set of properties with no behaviour of its own: two Date values and many String
''' values. Every String property starts as an empty string rather than Nothing, so readers can use
''' them without null checks. EndDate is explicitly set to Date.MinValue. DateReceived has no
''' initializer, so it takes the Date default, which equals the same minimum value.
''' </summary>
Public Class ActivationBackage
    Public Property maxdays As String = ""
    Public Property EndDate As Date = Date.MinValue
    Public Property MaxAddPatiants As String = ""
    Public Property maxDeletePatient As String = ""
    Public Property DrugTab As String = ""
    Public Property PrescriptionsTab As String = ""
    Public Property ICDTab As String = ""
    Public Property PatiantsAccounttab4 As String = ""
    Public Property BillsTab As String = ""
    Public Property StoreTab As String = ""
    Public Property Teamtab7 As String = ""
    Public Property SickLeaveTab As String = ""
    Public Property UserAccounttab9 As String = ""
    Public Property Backuptab10 As String = ""
    Public Property Reporttab11 As String = ""
    Public Property Assurencetab12 As String = ""
    Public Property Stattab13 As String = ""
    Public Property Imagetab14 As String = ""
    Public Property ApplicationVersion As String = ""
    Public Property VersionType As String = ""
    Public Property StoreVersion As String = ""
    Public Property Reserve2 As String = ""
    Public Property Reserve3 As String = ""
    Public Property ApplicationCode As String = ""
    Public Property DateReceived As Date
    Public Property ActivationCode As String = ""
    Public Property ServerMachine As String = ""

End Class
