Imports Telerik.Windows.Controls

''' <summary>
''' A grid of lab orders in one of the storage tabs; it shows the LabOrders of the lab view model
''' that the pane gives it as DataContext.
''' </summary>
Public Class BaseTab
    Inherits RadGridView

    Public Sub New()
        AutoGenerateColumns = True
        IsReadOnly = True
        SetBinding(ItemsSourceProperty, New Binding(NameOf(LabsV.LabOrders)))
    End Sub

    Public ReadOnly Property VM As LabsV
        Get
            Return TryCast(DataContext, LabsV)
        End Get
    End Property
End Class
