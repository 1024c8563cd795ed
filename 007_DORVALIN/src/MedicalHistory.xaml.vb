Imports Telerik.Windows.Controls

''' <summary>
''' The side panel of DMF (MH) and GMF (GMH): the patient's sections as a carousel, with an add and
''' a remove button. SelectionChanged is raised with the carousel as sender.
''' </summary>
Public Class MedicalHistory
    Public Event DataReloaded As EventHandler
    Public Event AddButtonClicked As EventHandler
    Public Event RemoveButtonClicked As EventHandler
    Public Event SelectionChanged As EventHandler(Of SelectionChangeEventArgs)

    Public ReadOnly Property Items As ItemCollection
        Get
            Return Carousel.Items
        End Get
    End Property
    Public Property SelectedItem As Object
        Get
            Return Carousel.SelectedItem
        End Get
        Set(value As Object)
            Carousel.SelectedItem = value
        End Set
    End Property
    Public Property SelectedIndex As Integer
        Get
            Return Carousel.SelectedIndex
        End Get
        Set(value As Integer)
            Carousel.SelectedIndex = value
        End Set
    End Property
    ''' <summary>The sections shown, Nothing before a patient is set.</summary>
    Public ReadOnly Property GData As IEnumerable
        Get
            Return Carousel.ItemsSource
        End Get
    End Property

    Private Sub MedicalHistory_DataContextChanged(sender As Object, e As DependencyPropertyChangedEventArgs) Handles Me.DataContextChanged
        RaiseEvent DataReloaded(Me, EventArgs.Empty)
    End Sub
    ''' <summary>The patient's view model told of its loaded sections: the owner reads them again.</summary>
    Private Sub Carousel_TargetUpdated(sender As Object, e As DataTransferEventArgs)
        RaiseEvent DataReloaded(Me, EventArgs.Empty)
    End Sub
    Private Sub AddButton_Click(sender As Object, e As RoutedEventArgs) Handles AddButton.Click
        ' The sender's DataContext is the selected section; with none selected it is the carousel.
        RaiseEvent AddButtonClicked(If(Carousel.ItemContainerGenerator.ContainerFromItem(Carousel.SelectedItem), Carousel), e)
    End Sub
    Private Sub RemoveButton_Click(sender As Object, e As RoutedEventArgs) Handles RemoveButton.Click
        RaiseEvent RemoveButtonClicked(If(Carousel.ItemContainerGenerator.ContainerFromItem(Carousel.SelectedItem), Carousel), e)
    End Sub
    Private Sub Carousel_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles Carousel.SelectionChanged
        RaiseEvent SelectionChanged(Carousel, New SelectionChangeEventArgs(e.RoutedEvent, e.RemovedItems, e.AddedItems))
    End Sub
End Class
