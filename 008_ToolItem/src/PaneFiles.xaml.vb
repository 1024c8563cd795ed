' Docked pane that lists the files of the folder given as its data context, and sets a translated
' caption on a text block when it loads.
Imports System.Windows
Imports System.Windows.Controls
Imports DDB
Imports Telerik.Windows.Controls

Public Class PaneFiles
    Inherits RadPane

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>The pane lists the files of the folder that it is given as its data.</summary>
    Private Sub PaneFiles_DataContextChanged(sender As Object, e As DependencyPropertyChangedEventArgs) Handles Me.DataContextChanged
        Dim folder = TryCast(DataContext, IO.DirectoryInfo)
        ' Any data context that is not an existing folder sets the source to Nothing, which
        ' empties the list.
        FilesList.ItemsSource = If(folder IsNot Nothing AndAlso folder.Exists, folder.GetFiles(), Nothing)
    End Sub


    Private Sub Contentbox_Loaded(sender As Object, e As RoutedEventArgs)


        ' CType throws if the sender is not a TextBlock.
        Dim Ctl = CType(sender, TextBlock)
        ' Languages with no branch here keep the text already on the control.
        If PlanMVC.CurrentProgramLanguage() = Generals.ProgramLanguage.French Then
            Ctl.Text = "Vue 3D"
        ElseIf PlanMVC.CurrentProgramLanguage() = Generals.ProgramLanguage.Russian Then
            Ctl.Text = "Вид трехмерный"
        ElseIf PlanMVC.CurrentProgramLanguage() = Generals.ProgramLanguage.Spanish Then
            Ctl.Text = "Vista 3D"
        ElseIf PlanMVC.CurrentProgramLanguage() = Generals.ProgramLanguage.Arabic Then
            Ctl.Text = "منظر ثلاثي الأبعاد"
        End If

    End Sub




End Class
