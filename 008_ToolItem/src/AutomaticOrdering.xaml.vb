' Shows order rows in a Telerik grid, keeps each row's rounded line total and an overall sum, and
' builds an HTML order mail from a template file. Loading the grid or deleting a row recomputes
' the totals. Next moves to the second tab. Ok closes the dialog with a true result only when
' every row has an item id. suggestionsToggle adds the rows in suggestedItems after currentItems,
' or removes them again. BuildTemplate reads checkbox and text box states and passes the finished
' HTML to Tools.SendMail.
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.GridView
Imports Telerik.Windows.Data
Imports DDB.Generals

Public Class AutomaticOrdering
    ''' <summary>
    ''' Base rows for the suggestions toggle. They must be set before suggestionsToggle_Checked
    ''' runs, because AddRange throws on Nothing.
    ''' </summary>
    Private currentItems As List(Of DDB.OrderItem)

    ''' <summary>
    ''' The same instances are appended on check and removed one by one on uncheck, so removal finds
    ''' them by reference.
    ''' </summary>
    Private ReadOnly suggestedItems As New List(Of DDB.OrderItem)

    Public HideSuggestionsButton As Boolean = False

    Private Sub AutomaticOrdering_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded


    End Sub

    Private Sub LoadLanguage()
        ' Any language other than Turkish gets the English captions.
        Select Case ClientLanguage
            Case ProgramLanguage.TURKISH
                LoadTurkish()
            Case Else
                LoadEnglish()
        End Select
    End Sub

    ''' <summary>
    ''' Sets only the flow direction and keeps the captions defined in the XAML.
    ''' </summary>
    Friend Sub LoadTurkish()
        FlowDirection = FlowDirection.LeftToRight
    End Sub

    Friend Sub LoadEnglish()
        FlowDirection = FlowDirection.LeftToRight

        ' Each caption is taken from Tools.DbtG by a numeric key.
        TitleLabel.Content = Tools.DbtG(36228)
        MesenBlock.Content = Tools.DbtG(36261)
        ItemName3658129xx.Header = Tools.DbtG(16600)
        ItemNameMat.Header = Tools.DbtG(36298)
        ItemNameQuantity.Header = Tools.DbtG(36327)
        ItemName3658129x.Header = Tools.DbtG(36348)
        ItemName3658130x.Header = Tools.DbtG(36355)
        LangBtn.Content = Tools.DbtG(36372)
        HeaderBlock.Content = Tools.DbtG(36383)
        ExtraTextBlock.Content = Tools.DbtG(34127)
        IncludeusernameBlock.Content = Tools.DbtG(34122)
        RequestResciptBlock.Content = Tools.DbtG(36392)
        Label2123227.Content = Tools.DbtG(36415)
        suggestionsToggle.Content = Tools.DbtG(36442)
        ValidateBtn.Content = Tools.DbtG(36483)
        NextBtn.Content = Tools.DbtG(36518)
    End Sub

    Private Function GetTotalquantity() As Object
        ' Casts the grid's ItemsSource to order items and sums Quantity. Sum over Integer? skips
        ' Nothing values and returns 0 for an empty list.
        Return (From OrderItem In OrderItemsGridView.ItemsSource).Cast(Of DDB.OrderItem)().[Select](Function(d) d.Quantity).Sum()
    End Function
    Private Sub UpdateTotal()
        ' Each row's total is Quantity times UnitPrice in nullable arithmetic, so a Nothing
        ' quantity or price gives a Nothing total.
        For Each oi As DDB.OrderItem In OrderItemsGridView.Items
            Dim quantity As Integer? = oi.Quantity
            Dim qty As Decimal? = quantity
            Dim unitprice As Decimal? = oi.UnitPrice
            Dim OTOTAL As Decimal? = qty * unitprice

            ' The Decimal-to-Integer conversion rounds half to even. For example, 3 × 2.50 = 7.50
            ' becomes 8, while 1 × 2.50 = 2.50 becomes 2.
            Dim RoundTotal As Integer? = CType(OTOTAL, Integer?)

            oi.OrderItemTotalAmount = RoundTotal

        Next
        ' Rows whose total is Nothing are skipped by Sum, so they add nothing to the label.
        Me.SumTotalLabel.Content = (From item As DDB.OrderItem In OrderItemsGridView.Items Select item.OrderItemTotalAmount).Sum()
    End Sub

    Private Sub SumTotal()

    End Sub

    Private Sub OkBtn_Click(sender As Object, e As RoutedEventArgs) Handles OkBtn.Click
        Try
            ' A row counts as unresolved if its ItemId is 0 or Nothing. Any such row keeps the
            ' dialog open, returns to the first tab and shows a message.
            Dim oCount = (From i As DDB.OrderItem In OrderItemsGridView.Items Where i.ItemId = 0 Or i.ItemId Is Nothing).Count()
            If oCount = 0 Then
                SumTotal()
                Me.DialogResult = True
            Else
                MainTabControl.SelectedIndex = 0
                Tools.ShowMessage(Tools.DbtG(36565))
            End If
        Catch ex As Exception
            Tools.EventsLogger(188, "UI: QuickView, Error: {0}" & ex.Message, "")
            ' Any exception while checking closes the dialog with a false result.
            Me.DialogResult = False
        End Try
    End Sub

    Private Sub CloseBtn_Click(sender As Object, e As RoutedEventArgs) Handles CloseBtn.Click
        Me.Close()
    End Sub

    Private Sub OrderItemsGridView_CellEditEnded(sender As Object, e As GridViewCellEditEndedEventArgs) Handles OrderItemsGridView.CellEditEnded
    End Sub


    Private Sub NextBtn_Click(sender As Object, e As RoutedEventArgs) Handles NextBtn.Click
        MainTabControl.SelectedIndex = 1
    End Sub

    Private Sub CancelBtn_Click(sender As Object, e As RoutedEventArgs) Handles CancelBtn.Click
        Me.Close()
    End Sub

    Private Sub OrderItemsGridView_Loaded(sender As Object, e As RoutedEventArgs) Handles OrderItemsGridView.Loaded
        ' Totals are computed once the grid has loaded its rows, and again after each deletion
        ' below.
        UpdateTotal()
    End Sub

    Private Sub OrderItemsGridView_Deleted(sender As Object, e As GridViewDeletedEventArgs) Handles OrderItemsGridView.Deleted
        UpdateTotal()
    End Sub

    Private Sub Window_MouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs) Handles Me.MouseLeftButtonDown
        ' Lets the borderless window be dragged by a left-button press anywhere on it.
        Me.DragMove()
    End Sub


    ''' <summary>
    ''' Returns True only when Tools.SendMail reports success. An empty recipient or any exception
    ''' gives False. The return type is undeclared, so the Boolean comes back as Object.
    ''' </summary>
    Private Function BuildTemplate(sex As Integer)
        Dim returnbool As Boolean = False
        Try
            Dim sex_text As String = ""
            Dim including_mesen As String = ""
            Dim user As String
            Dim practician As String
            Dim templatecontent As String
            ' The extra text is added only when its checkbox is ticked and the box is not empty.
            If ValidateBtn_Copy1.IsChecked = True Then
                If txtblkExtract.Text.Length > 0 Then
                    sex_text = sex_text & txtblkExtract.Text & Tools.DbtG(36749)
                End If
            End If
            ' ValidateBtn_Copy picks between two body texts and also sets including_mesen, which
            ' ends the mail subject.
            If ValidateBtn_Copy.IsChecked = True Then
                sex_text = sex_text & Tools.DbtG(36754)
                including_mesen = Tools.DbtG(36833)
            Else
                sex_text = sex_text & Tools.Translate(Tools.DbtG(36868))
                including_mesen = Tools.Translate(Tools.DbtG(36933))
            End If
            ' Three columns are hidden before the grid is rendered to HTML. Nothing here makes
            ' them visible again.
            ItemNameQuantity.IsVisible = False
            ItemName3658129x.IsVisible = False
            ItemName3658130x.IsVisible = False
            'Read html template
            templatecontent = String.Empty
            Dim reader As New StreamReader(String.Format(Tools.DbtG(36954), MainDirectory))
            templatecontent = reader.ReadToEnd()
            reader.Close()

            ' The four text box placeholders are filled only when ValidateBtn is checked.
            ' Otherwise they stay in the template as they are.
            If ValidateBtn.IsChecked = True Then
                templatecontent = templatecontent.Replace(Tools.DbtG(36999), TextBox1.Text)
                templatecontent = templatecontent.Replace(Tools.DbtG(37014), TextBox2.Text)
                templatecontent = templatecontent.Replace(Tools.DbtG(37021), TextBox3.Text)
                templatecontent = templatecontent.Replace(Tools.DbtG(37028), TextBox4.Text)
            End If
            templatecontent = templatecontent.Replace(Tools.DbtG(37035), Tools.ToHtml(sex_text, False))
            templatecontent = templatecontent.Replace(Tools.DbtG(37050), Tools.GridToHtml(OrderItemsGridView, True, False))
            ' The order number is put in after 25 leading spaces.
            templatecontent = templatecontent.Replace(Tools.DbtG(37067), Tools.ToHtml(Space(25) & OrderNb, False))
            ' Takes the full name of the first person whose PersonRef matches, or Nothing if none
            ' match. Replace with Nothing removes the placeholder.
            practician = (From PEOPLE In Prilefen.Dentex.Managment.People.GPeople Where PEOPLE.PersonRef = SelectedPersonRef).[Select](Function(d) d.getCompleteName()).FirstOrDefault()
            If ValidateBtn_Copy2.IsChecked Then
                templatecontent = templatecontent.Replace(Tools.DbtG(37078), practician)
            Else
                templatecontent = templatecontent.Replace(Tools.DbtG(37078), "")
            End If
            ' The recipient comes from inclusive_text(sex). SendMail's last argument is the
            ' negation of the ValidateBtn_Copy3 checkbox.
            user = inclusive_text(sex)
            If user <> String.Empty Then
                returnbool = Tools.SendMail(user, templatecontent, TextBox1.Text & Tools.DbtG(37089) & including_mesen, Not ValidateBtn_Copy3.IsChecked)
                If returnbool Then
                    Tools.ShowMessage(Tools.DbtG(37096))
                Else
                    Tools.ShowMessage(Tools.DbtG(37117))
                End If
            Else
                MessageBox.Show(Tools.Translate(Tools.DbtG(37158)))
                returnbool = False
            End If
        Catch ex As Exception
            Tools.EventsLogger(188, "Abort, an error occured: {0}" & ex.Message, "")
            returnbool = False
        End Try
        Return returnbool
    End Function
    Private Sub LangBtn_Click(sender As Object, e As RoutedEventArgs) Handles LangBtn.Click
        ' LangBlock follows the state of the ValidateBtn_Copy checkbox.
        If ValidateBtn_Copy.IsChecked = True Then
            LangBlock.Content = Tools.DbtG(37268)

        Else
            LangBlock.Content = Tools.DbtG(37289)

        End If


    End Sub

    Private Sub suggestionsToggle_Checked(sender As Object, e As RoutedEventArgs) Handles suggestionsToggle.Checked

        If MerlinLoadedCase(Me) Then
            ' Builds a new list, currentItems followed by suggestedItems, and makes it the grid's
            ' ItemsSource. Neither stored list is changed.
            Dim oldlist As New List(Of DDB.OrderItem)
            oldlist.AddRange(currentItems)
            oldlist.AddRange(suggestedItems)
            OrderItemsGridView.ItemsSource = oldlist
        End If

    End Sub

    Private Sub suggestionsToggle_Unchecked(sender As Object, e As RoutedEventArgs) Handles suggestionsToggle.Unchecked
        If MerlinLoadedCase(Me) Then
            ' Removes every suggested instance from the grid's items, then refreshes the view so
            ' the removals show.
            For Each result As DDB.OrderItem In suggestedItems
                OrderItemsGridView.Items.Remove(result)
            Next

            OrderItemsGridView.Items.Refresh()
        End If

    End Sub
End Class
