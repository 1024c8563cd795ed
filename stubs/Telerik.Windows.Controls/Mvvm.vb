' Stands in for Telerik UI for WPF (Telerik.Windows.Controls): view-model base and command.
Imports System.Runtime.CompilerServices

Namespace Telerik.Windows.Controls

    Public MustInherit Class ViewModelBase
        Implements INotifyPropertyChanged

        Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

        Protected Overridable Sub OnPropertyChanged(propertyName As String)
            RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
        End Sub

        Protected Sub RaisePropertyChanged(<CallerMemberName> Optional propertyName As String = Nothing)
            OnPropertyChanged(propertyName)
        End Sub
    End Class

    Public Class DelegateCommand
        Implements System.Windows.Input.ICommand

        Private ReadOnly _execute As Action(Of Object)
        Private ReadOnly _canExecute As Predicate(Of Object)

        Public Sub New(execute As Action(Of Object))
            Me.New(execute, Nothing)
        End Sub

        Public Sub New(execute As Action(Of Object), canExecute As Predicate(Of Object))
            _execute = execute
            _canExecute = canExecute
        End Sub

        ''' <summary>Raised whenever WPF asks commands to re-check, so the predicate is asked again.</summary>
        Public Custom Event CanExecuteChanged As EventHandler Implements System.Windows.Input.ICommand.CanExecuteChanged
            AddHandler(value As EventHandler)
                AddHandler System.Windows.Input.CommandManager.RequerySuggested, value
            End AddHandler
            RemoveHandler(value As EventHandler)
                RemoveHandler System.Windows.Input.CommandManager.RequerySuggested, value
            End RemoveHandler
            RaiseEvent(sender As Object, e As EventArgs)
            End RaiseEvent
        End Event

        Public Function CanExecute(parameter As Object) As Boolean Implements System.Windows.Input.ICommand.CanExecute
            Return _canExecute Is Nothing OrElse _canExecute(parameter)
        End Function

        Public Sub Execute(parameter As Object) Implements System.Windows.Input.ICommand.Execute
            _execute(parameter)
        End Sub
    End Class

End Namespace
