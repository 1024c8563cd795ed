Imports System.Windows
Imports System.Windows.Controls
Imports DDB
Imports Telerik.Windows.Controls

Public Class AddnewMaterialWindow
    Inherits RadWindow

    Dim customer As DDB.MAT

    Public Sub New()
        InitializeComponent()
        Me.FlowDirection = FlowDirection.RightToLeft
    End Sub

    Private Sub AddnewMaterialWindow_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        customer = GetCurrentCustmer(GetCurrentWin(Me))

        ChangeLanguage()


        ' The items are anonymous objects, so any binding must use the Name and ID properties.
        RadComboBox1.ItemsSource = Labs.GetAllLabsNames(BaseWindows.DefaultIDnew).Select(Function(lab) New With {.Name = lab.LabName, .ID = lab.ID}).ToList()

        ' A positive MaxQ for this material locks the supplies, price, unit and default-lab
        ' fields, so those values cannot be changed here.
        If MaxQ(customer) > 0 Then
            SuppliesBlock.IsEnabled = False
            DefPriceBox.IsEnabled = False
            UnitCombo.IsEnabled = False
            RadComboBox1.IsEnabled = False

        End If


    End Sub

    Private Sub RadButton1_Click(sender As Object, e As RoutedEventArgs) Handles RadButton1.Click

        ' The dialog confirms only when the price is above zero and a unit is selected (index -1
        ' means none). Because this uses And, not AndAlso, DoubleChecker always runs.
        If DoubleChecker(DefPriceBox.Text) > 0 And CInt(UnitCombo.SelectedIndex) > -1 Then
            Me.DialogResult = True
            Me.Close()
        Else
            If DDB.Generals.CurrentLanguage = DDB.Generals.ProgramLanguage.Arabic Then
                MessageWindow.MessageWindowShow(AR(7))

            Else
                MessageWindow.MessageWindowShow(EN(7))

            End If
        End If

    End Sub

    Private Sub RadButton2_Click(sender As Object, e As RoutedEventArgs) Handles RadButton2.Click

        Me.DialogResult = False
        Me.Close()

    End Sub

    Private Sub ChangeLanguage()
        Select Case DDB.Generals.CurrentLanguage

            Case DDB.Generals.ProgramLanguage.Arabic
                RightSide()
            Case Else
                Leftside()
        End Select
    End Sub

    ''' <summary>
    ''' This is empty because the constructor already sets right-to-left.
    ''' </summary>
    Friend Sub RightSide()


    End Sub

    Friend Sub Leftside()
        Me.FlowDirection = FlowDirection.LeftToRight
        Me.Header = DDB.EN(58)

        LangCHoose(MatnameLabel, EN(MaterialNamez))

        LangCHoose(MatUnitLabel, EN(Unitypez))

        LangCHoose(MaxUnitLabel, EN(47))
        LangCHoose(MinUnitLabel, EN(48))

        LangCHoose(MaxQLabel, EN(49))
        LangCHoose(MinQLabel, EN(50))

        LangCHoose(DefPriceLabel, EN(51))
        LangCHoose(DefLabLabel, EN(52))

        RamakTextblock(SuppliesBlock, EN(53))
        RamakTextblock(Ta3eedatBlock, EN(54))

    End Sub

End Class
