' Loads this pane's XAML markup into the instance once; the flag makes later calls return
' immediately.
Partial Public Class PaneUsers
    Inherits Telerik.Windows.Controls.RadPane
    Implements System.Windows.Markup.IComponentConnector, System.Windows.Markup.IStyleConnector

    Private _contentLoaded As Boolean

    <System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("PresentationBuildTasks", "4.0.0.0")>  _
    Public Sub InitializeComponent() Implements System.Windows.Markup.IComponentConnector.InitializeComponent
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = True
        Dim resourceLocater As System.Uri = New System.Uri("/ToolItem;component/pages/paneusers.xaml", System.UriKind.Relative)
        System.Windows.Application.LoadComponent(Me, resourceLocater)
    End Sub

End Class
