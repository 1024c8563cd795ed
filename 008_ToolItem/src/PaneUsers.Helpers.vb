Imports System
Imports System.Windows
Imports System.Windows.Controls
Imports Microsoft.VisualBasic

Partial Public Class PaneUsers
    Inherits Global.Telerik.Windows.Controls.RadPane

    ''' <summary>The staff the pane lists.</summary>
    Public ReadOnly Property WorkerCol As ObservableCollection(Of Worker)
        Get
            Return WorkersComponent.Workers
        End Get
    End Property
    ''' <summary>The avatar pictures a member can take.</summary>
    Public ReadOnly Property ImagesSource As New AvatarImages
    ''' <summary>The permission library: the rights rows of no user, one per feature.</summary>
    Private ReadOnly Property dbp As List(Of PERM)
        Get
            Return Generals.db.PERMs.Where(Function(p) p.USID Is Nothing).ToList()
        End Get
    End Property
    ''' <summary>The code of the last change, written with the activity log.</summary>
    Private Property EventLogCode As Integer
    Private ReadOnly Property MemeberDeleteWarning1 As String
        Get
            Return StringTable.Lookup(NameOf(MemeberDeleteWarning1))
        End Get
    End Property
    Private ReadOnly Property MemeberDeleteWarning2 As String
        Get
            Return StringTable.Lookup(NameOf(MemeberDeleteWarning2))
        End Get
    End Property
    ''' <summary>The signed-in user's type.</summary>
    Private ReadOnly Property UserTypeConst As Integer?
        Get
            Return If(CurrentUser.Worker Is Nothing, Nothing, CurrentUser.Worker.UserType)
        End Get
    End Property
    Private Function ProgramLanuageSettings() As ProgramLanguage
        Return Generals.CurrentLanguage
    End Function
    Private Function IsPaneUserCreated(pane As PaneUsers) As Boolean
        Return pane.IsLoaded
    End Function

    ''' <summary>Saves the new account (its rights rows were added by the level); False when the save fails.</summary>
    Private Function SafeGuard_CreateAccount(id As Integer) As Boolean
        Try
            Generals.db.SaveChanges()
            Return True
        Catch ex As Exception
            LogError(5521, ex.Message, NameOf(SafeGuard_CreateAccount))
            Return False
        End Try
    End Function

    ''' <summary>Takes the selected member's account away: its credentials and its rights rows; False when the save fails.</summary>
    Private Function SafeGuard_DeleteAccount() As Boolean
        Dim w = TryCast(worker.DataContext, Worker)
        If w Is Nothing Then Return False
        Try
            w.UserName = ""
            w.Password = ""
            Generals.db.PERMs.RemoveRange(Generals.db.PERMs.Where(Function(p) p.USID = w.PersonId))
            Generals.db.SaveChanges()
            Return True
        Catch ex As Exception
            LogError(5523, ex.Message, NameOf(SafeGuard_DeleteAccount))
            Return False
        End Try
    End Function

    ''' <summary>Saves the staff list and tells the other stations.</summary>
    Private Sub Membersend(grid As Object)
        Generals.db.SaveChanges()
        SyncClient.WorkerUpdate(Generals.Commando.Update, 13, Nothing, Generals.UpdateType.Normal, "", EventLogCode)
    End Sub

    ''' <summary>Shows how many members the list holds under the filters in the pane's title.</summary>
    Private Sub ShowResultCount(filters As Object)
        Title = worker.Items.Count
    End Sub

    ''' <summary>Clears the input errors left on the element's fields.</summary>
    Private Sub clear_dataForm(element As DependencyObject)
        For Each box In Telerik.Windows.Controls.ChildrenOfTypeExtensions.ChildrenOfType(Of TextBox)(element)
            Dim b = box.GetBindingExpression(TextBox.TextProperty)
            If b IsNot Nothing Then Validation.ClearInvalid(b)
        Next
    End Sub
End Class

''' <summary>The avatar pictures (the png files of the pictures folder) and the one picked.</summary>
Public Class AvatarImages
    Inherits List(Of String)
    Public Sub New()
        If Generals.xPics IsNot Nothing AndAlso IO.Directory.Exists(Generals.xPics) Then AddRange(IO.Directory.GetFiles(Generals.xPics, "*" & Generals.LG_Exten))
    End Sub
    Public Property Selected As String
End Class
