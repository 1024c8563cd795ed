Imports System.Windows
Imports System.Windows.Controls
Imports DDB
Imports Telerik.Windows.Controls

Public Class AddnewMaterialWindow
    Inherits RadWindow

    Dim customer As DDB.MAT
    ''' <summary>
    ''' The material to edit; the caller sets it before ShowDialog.
    ''' </summary>
    Public Property CurrentSelectedMaterail As Object

    Public Sub New()
        InitializeComponent()
        Me.FlowDirection = FlowDirection.RightToLeft
    End Sub

    Private Sub AddnewMaterialWindow_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        customer = CurrentSelectedMaterail

        ChangeLanguage()


        ' The items are anonymous objects, so any binding must use the Name and ID properties.
        RadComboBox1.ItemsSource = Generals.db.People.OfType(Of Labs)().ToList().Select(Function(lab) New With {.Name = lab.Lname, .ID = lab.PersonId}).ToList()
        ' A material is counted in its larger or its smaller unit (the captions of MaxUnitLabel and
        ' MinUnitLabel); Unit keeps the index of the one chosen.
        UnitCombo.ItemsSource = If(DDB.Generals.CurrentLanguage = DDB.Generals.ProgramLanguage.Arabic, {AR(47), AR(48)}, {EN(47), EN(48)})
        ' The boxes edit the material itself.
        DataContext = customer

        ' A positive MaxQ for this material locks the supplies, price, unit and default-lab
        ' fields, so those values cannot be changed here.
        If customer IsNot Nothing AndAlso customer.MaxQ > 0 Then
            SuppliesBlock.IsEnabled = False
            DefPriceBox.IsEnabled = False
            UnitCombo.IsEnabled = False
            RadComboBox1.IsEnabled = False

        End If


    End Sub

    Private Sub RadButton1_Click(sender As Object, e As RoutedEventArgs) Handles RadButton1.Click

        ' The dialog confirms only when the price is above zero and a unit is selected (index -1
        ' means none). Because this uses And, not AndAlso, both tests always run.
        If Val(DefPriceBox.Text) > 0 And CInt(UnitCombo.SelectedIndex) > -1 Then
            Me.DialogResult = True
            Me.Close()
        Else
            If DDB.Generals.CurrentLanguage = DDB.Generals.ProgramLanguage.Arabic Then
                MessageBox.Show(AR(7))

            Else
                MessageBox.Show(EN(7))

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
        Me.Header = EN(58)

        MatnameLabel.Content = EN(45)

        MatUnitLabel.Content = EN(46)

        MaxUnitLabel.Content = EN(47)
        MinUnitLabel.Content = EN(48)

        MaxQLabel.Content = EN(49)
        MinQLabel.Content = EN(50)

        DefPriceLabel.Content = EN(51)
        DefLabLabel.Content = EN(52)

        SuppliesBlock.Text = EN(53)
        Ta3eedatBlock.Text = EN(54)

    End Sub

End Class
