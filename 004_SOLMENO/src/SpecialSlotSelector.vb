Imports System.Windows
Imports Telerik.Windows.Controls
Imports DDB
Public Class SpecialSlotSelector
    Inherits ScheduleViewStyleSelector

    Public Property ChristmasStyle As Style


    Public Property Holiday As Style


    Public Property HalloweenStyle As Style


    Public Property MyStyle As Style

    Public Property ReadOnlyStyle As Style
    Public Property NonWorkingHourStyle As Style
    ''' <summary>
    ''' SlotType values 1 to 5 pick the matching style property, and a property left unset yields
    ''' Nothing rather than the base style. Other ids and items that are not SpecialSlot get the
    ''' base selector's style.
    ''' </summary>
    Public Overrides Function SelectStyle(item As Object, container As DependencyObject, activeViewDeifinition As ViewDefinitionBase) As Style

        Dim slot As SpecialSlot = TryCast(item, SpecialSlot)
        If slot IsNot Nothing Then
            Select Case slot.SlotType
                Case 1
                    Return ChristmasStyle
                Case 2
                    Return Holiday
                Case 3
                    Return HalloweenStyle
                Case 4
                    Return MyStyle
                Case 5
                    Return ReadOnlyStyle
                Case Else
                    Return MyBase.SelectStyle(item, container, activeViewDeifinition)
            End Select
        End If
        Return MyBase.SelectStyle(item, container, activeViewDeifinition)
    End Function


End Class
