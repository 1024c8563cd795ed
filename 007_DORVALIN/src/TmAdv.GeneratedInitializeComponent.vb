' Loads this user control's XAML markup from its component resource, at most once per instance.
Partial Public Class TmAdv
    Inherits System.Windows.Controls.UserControl
    Implements System.ComponentModel.INotifyPropertyChanged, System.Windows.Markup.IComponentConnector, System.Windows.Markup.IStyleConnector
    ''' <summary>
    ''' Becomes True on the first InitializeComponent call, so any later call returns without
    ''' loading the markup again.
    ''' </summary>
    Private _contentLoaded As Boolean

    <System.Diagnostics.DebuggerNonUserCode()>
    <System.CodeDom.Compiler.GeneratedCode("PresentationBuildTasks", "4.0.0.0")>
    Public Sub InitializeComponent() Implements System.Windows.Markup.IComponentConnector.InitializeComponent
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = True
        Dim resourceLocater As URI = New System.Uri("/BRIDGEIT.PROFILER;component/dorvalin/tmadv.xaml", System.UriKind.Relative)
        System.Windows.Application.LoadComponent(Me, resourceLocater)
    End Sub

End Class
