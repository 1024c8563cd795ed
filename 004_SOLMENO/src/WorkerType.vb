' Turns a numeric worker-type code into display text for WPF bindings, returning a resource string
' chosen by the code and by the program's current language. Only the forward direction is
' supported, so bindings using it must not write values back to the source.
Imports System.Globalization
Imports System.Windows.Data
Imports DDB
Public Class WorkerType
    Implements IValueConverter

    ''' <summary>
    ''' Each case checks Language on its own: English returns the plain resource, and any other
    ''' language falls through to the matching _A resource, so adding a language means touching
    ''' every case.
    ''' </summary>
    Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert

        ' Codes 0 through 9 each map to their own resource pair; for example, value 4 under
        ' English yields Text1594, and under any other language Text1594_A.
        Select Case value
            Case 0
                If Language = DDB.Generals.ProgramLanguage.English Then Return My.Resources.Managment_Admin_Global.Text1527

                Return My.Resources.Managment_Admin_Global.Text1527_A

            Case 1
                If Language = DDB.Generals.ProgramLanguage.English Then Return My.Resources.Managment_Admin_Global.Text1540
                Return My.Resources.Managment_Admin_Global.Text1540_A

            Case 2
                If Language = DDB.Generals.ProgramLanguage.English Then Return My.Resources.Managment_Admin_Global.Text1560
                Return My.Resources.Managment_Admin_Global.Text1560_A

            Case 3
                If Language = DDB.Generals.ProgramLanguage.English Then Return My.Resources.Managment_Admin_Global.Text1568

                Return My.Resources.Managment_Admin_Global.Text1568_A

            Case 4
                If Language = DDB.Generals.ProgramLanguage.English Then Return My.Resources.Managment_Admin_Global.Text1594
                Return My.Resources.Managment_Admin_Global.Text1594_A

            Case 5
                If Language = DDB.Generals.ProgramLanguage.English Then Return My.Resources.Managment_Admin_Global.Text1601
                Return My.Resources.Managment_Admin_Global.Text1601_A

            Case 6
                If Language = DDB.Generals.ProgramLanguage.English Then Return My.Resources.Managment_Admin_Global.Text1613
                Return My.Resources.Managment_Admin_Global.Text1613_A

            Case 7
                If Language = DDB.Generals.ProgramLanguage.English Then Return My.Resources.Managment_Admin_Global.Text1621
                Return My.Resources.Managment_Admin_Global.Text1621_A

            Case 8
                If Language = DDB.Generals.ProgramLanguage.English Then Return My.Resources.Managment_Admin_Global.Text1630
                Return My.Resources.Managment_Admin_Global.Text1630_A

            Case 9
                If Language = DDB.Generals.ProgramLanguage.English Then Return My.Resources.Managment_Admin_Global.Text1639
                Return My.Resources.Managment_Admin_Global.Text1639_A

            ' Any value that matches none of 0 through 9 gets the Text1663 pair as a fallback
            ' instead of an error.
            Case Else
                If Language = DDB.Generals.ProgramLanguage.English Then Return My.Resources.Managment_Admin_Global.Text1663
                Return My.Resources.Managment_Admin_Global.Text1663_A
        End Select

    End Function

    Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
        ' Throwing here means a TwoWay or OneWayToSource binding fails when the target changes,
        ' because the converter can only turn codes into text.
        Throw New NotSupportedException()
    End Function
End Class
