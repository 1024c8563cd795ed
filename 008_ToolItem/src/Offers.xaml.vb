' Drives an offers page: on load it picks the discount banner and the language texts, binds the
' shared offer object and shows three offer grids in a first set of hosts. Clicking an offer
' button records the offer type on that object and moves the same grids into a second set of hosts
' on tab 4. The details button swaps the first hosts to stack panels bound to activity lists that
' depend on the language. Every host change passes through CustomContentPresenter as a staging
' slot, and OfferClick tells which view is showing by whether ProTrans holds a Grid or a
' StackPanel. Language comes from Generals.CurrentLanguage, with Arabic handled on its own and
' every other language falling back to English in the list builders and the Loaded handlers.
Imports System.Runtime.CompilerServices
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Documents
Imports DDB
Imports DDB.Generals
Imports DDB.OfferV
Imports Telerik.Windows.Controls

Partial Public Class Offers
    ''' <summary>
    ''' Offer object shared by the handlers: the grids bind to it as DataContext, OfferClick sets
    ''' its TypeOfOffers, Add_something_Click sets AvailablePOS and RemoveItem_Click removes entries
    ''' from its lists. GetMainBlocksLang replaces it with the result of LoadOfferType, so any
    ''' element bound earlier keeps the earlier instance until it is bound again.
    ''' </summary>
    Dim CurrentOfferT As OfferV = New OfferV 'class OfferV
    ''' <summary>
    ''' Guard checked first in OfferClick; while it is False every offer click is ignored.
    ''' </summary>
    ReadOnly AllowClick As Boolean = True

    Private Sub Offers_Loaded(sender As Object, e As RoutedEventArgs) Handles MyBase.Loaded
        ' When mRelaise contains "V" the discount label is shown and the button text is cleared;
        ' otherwise the label is hidden and the button shows the 20% discount in Arabic or, for
        ' any other language, in English.
        If mRelaise.Contains("V") Then
            Me.lblDiscount.Visibility = Visibility.Visible
            Me.reRegisterBtnBlock2.Text = ""
        Else
            Me.lblDiscount.Visibility = Visibility.Collapsed
            If Generals.CurrentLanguage = ProgramLanguage.Arabic Then
                Me.reRegisterBtnBlock2.Text = "خصم " & "  %" & "20"
            Else
                Me.reRegisterBtnBlock2.Text = "20% Discount"
            End If

        End If
        ' Starts on the first tab; BackButton stays hidden until ShowDetailsButton_Click shows it.
        Me.MainTab.SelectedIndex = 0
        Me.BackButton.Visibility = Visibility.Collapsed
        ' LoadOfferT runs before GetMainBlocksLang swaps in a new CurrentOfferT, so the three
        ' offer grids stay bound to the initial instance until LoadOfferT or ClickedOfferAction
        ' runs again.
        LoadOfferT()
        GetMainBlocksLang()

        ' Bound after GetMainBlocksLang, so the licence panel gets the offer object that
        ' LoadOfferType returned.
        Me.LicenceContent.DataContext = CurrentOfferT
        ' Normalises the entered licence into UserPrilefenId: it is trimmed, inner spaces become
        ' dashes and letters are upper-cased, so " ab 12 cd " becomes "AB-12-CD".
        If Me.txtLicense2.Text IsNot String.Empty Then UserPrilefenId = Me.txtLicense2.Text.Trim().Replace(" ", "-").ToUpper()
    End Sub


    ''' <summary>
    ''' Fills the page texts for the current language, then replaces CurrentOfferT with the result
    ''' of LoadOfferType. ProgramLanguage.Turky is served by GetKurdish. Any other language value
    ''' leaves the texts unchanged but still replaces the offer.
    ''' </summary>
    Private Sub GetMainBlocksLang()
        Select Case Generals.CurrentLanguage
            Case ProgramLanguage.Arabic
                GetArabic()
                Exit Select
            Case ProgramLanguage.English
                GetEnglish()
                Exit Select
            Case ProgramLanguage.Turky
                GetKurdish()
                Exit Select
            Case ProgramLanguage.Spanish
                GetSpanish()
                Exit Select
        End Select
        CurrentOfferT = LoadOfferType()
    End Sub

    ''' <summary>
    ''' Arabic texts: it clears the labels and fills the feature descriptions, then sets the whole
    ''' page to RightToLeft. Unlike the other three language methods, it leaves btnLoginBlock2 and
    ''' BackToMainButton2 untouched.
    ''' </summary>
    Friend Sub GetArabic()
        Me.RegisterationStatus.Text = ""
        Me.txtTretRoom.Text = ""
        Me.txtClinic.Text = ""
        Me.txtReception.Text = ""
        Me.txtAccounting.Text = ""
        Me.txtRay.Text = ""
        Me.AddPXBtn.Content = ""
        ' The literal spans two source lines, so the line break becomes part of the displayed
        ' text.
        Me.txtAllRelease.Text = "كل تطوير او تحسينات يتم عملها سيتم اضافتها الاصدارات الجديده كل فترعلى مراحل 
كل مستخدمي البرنامج سيحصلون مجانا على الاصدارات الجديده عند اصدارها "
        Me.txtICDLibs.Text = "الكود معى • بسهولة يمكن البحث عنه, سحبه و اضافته • يتم تقديم تحديثات في البرامج و اكواد الامراض الكود الاصدار 10"
        Me.txtcdtLibs.Text = "الكود معى • بسهولة يمكن البحث عنه, سحبه و اضافته • فحص للتحديثات, يتم تقديم تحديثات في البرامج و كودات العلاجات الكود الاصدار 8"
        Me.txtDrugsLibs.Text = "المعلومات جاهزه مع جرعات الادويه المقترحه و الشركات المصنعه "
        Me.txtSuport.Text = "مما قد يساعدك في تحليل ملفات المرضى, متابعة مصاريف الملف, واضافت معلومات و التحصل على معلومات لادراتها في اوقات معينة وكذلك التواصل مع المرضى و تحديد مواعيد جلساتهم و غيرها من المهام عن طريق التطبيق "
        Me.FlowDirection = FlowDirection.RightToLeft
        Me.txtLicense2.WatermarkContent = ""
        Me.BackToMainButton.Content = ""
        Me.RequestActBlock.Text = ""
    End Sub
    ''' <summary>
    ''' Sets LeftToRight first, so switching away from Arabic restores left-to-right layout. It then
    ''' clears the same labels as GetArabic and fills the descriptions.
    ''' </summary>
    Friend Sub GetEnglish()
        Me.FlowDirection = FlowDirection.LeftToRight
        Me.RegisterationStatus.Text = ""
        Me.txtTretRoom.Text = ""
        Me.txtClinic.Text = ""
        Me.txtReception.Text = ""
        Me.txtAccounting.Text = ""
        Me.txtRay.Text = ""
        Me.AddPXBtn.Content = ""
        Me.btnLoginBlock2.Text = ""
        Me.txtAllRelease.Text = "We work updates and improvements step by step to improve the Dentex system experience and to develop the dental world and use technology to make better service. All improvement will be available to everyone from new versions"
        Me.txtICDLibs.Text = "2019 codes Included with Latest releases • Easy search • Easy to add using Drag & Drop. Check for software and ICD19 Updates."
        Me.txtcdtLibs.Text = "2018 codes Included with Latest releases • Easy search • Easy to add using Drag & Drop. Check for software and CDT18 Updates."
        Me.txtDrugsLibs.Text = "ready to add info w/ f.out doses and manfcutrors"
        Me.txtSuport.Text = "Based on your accepted case (offer or go to treat, insurance companies, dental labs) an access will be open to customers to their cases and montring all details (plus some features as real time report for insurance etc …) with the app ‘Treat’"
        Me.txtLicense2.WatermarkContent = ""
        Me.BackToMainButton.Content = ""
        Me.BackToMainButton2.Content = ""
        Me.RequestActBlock.Text = ""
    End Sub
    ''' <summary>
    ''' Same clearing pattern as GetEnglish with its own descriptions; GetMainBlocksLang reaches it
    ''' for ProgramLanguage.Turky.
    ''' </summary>
    Friend Sub GetKurdish()
        Me.FlowDirection = FlowDirection.LeftToRight
        Me.RegisterationStatus.Text = ""
        Me.txtTretRoom.Text = ""
        Me.txtClinic.Text = ""
        Me.txtReception.Text = ""
        Me.txtAccounting.Text = ""
        Me.txtRay.Text = ""
        Me.AddPXBtn.Content = ""
        Me.btnLoginBlock2.Text = ""
        Me.txtAllRelease.Text = "هەر گۆڕانکاریەک دەکرێت بەپێی ئاست و قۆناغەکان داننرێت وە پۆستی بکرێت بۆ وەشانی نوێ"
        Me.txtICDLibs.Text = "کۆدی نەخۆشییەکان - زانیاریت لادایە و هەمیشە نوێ دەکرێتەوە"
        Me.txtcdtLibs.Text = "کۆدەکانی خەستکاری - زانیاریت لادایە و هەمیشە نوێ دەکرێتەوە"
        Me.txtDrugsLibs.Text = "دەرمانەکان - ڕێنماییگەلی کارپێکردنی دەرمان هەموو پارامەترەکان دەرمان کۆمپانیاسازی نووسینی دەستنوسین"
        Me.txtSuport.Text = "هیوادارین بەکارهێنانی بەرنامەکە بەقازانج بێت و هەست کەن بەسوود و کەڵکی پێشکەوتن لە ئیشەکەتان و زیادکردنی وەرگڕتان، ئێمە هەمیشە بەدوای تێڕوانینی بەکارهێنەراندا دەگەڕێین و هەمیشە حەزی بەیەکگەیشتنی ڕای هەمووانە و وە خەمێک بووە بۆ تۆ و بەرنامەکە بۆ باشتر بوون لە زەینی ئێمەدا هەمیشە هەبووە."
        Me.txtLicense2.WatermarkContent = ""
        Me.BackToMainButton.Content = ""
        Me.BackToMainButton2.Content = ""
        Me.RequestActBlock.Text = ""
    End Sub
    ''' <summary>
    ''' Same clearing pattern as GetEnglish; its description texts are written in English.
    ''' </summary>
    Friend Sub GetSpanish()
        Me.FlowDirection = FlowDirection.LeftToRight
        Me.RegisterationStatus.Text = ""
        Me.txtTretRoom.Text = ""
        Me.txtClinic.Text = ""
        Me.txtReception.Text = ""
        Me.txtAccounting.Text = ""
        Me.txtRay.Text = ""
        Me.btnLoginBlock2.Text = ""
        Me.AddPXBtn.Content = ""
        Me.txtAllRelease.Text = "all improvement will be explained and added to new version seperately"
        Me.txtICDLibs.Text = "easy search ! easy add ! easy update"
        Me.txtcdtLibs.Text = "easy search ! easy add ! easy update"
        Me.txtDrugsLibs.Text = "ready to add info w/ f.out doses and manfcutrors"
        Me.txtSuport.Text = "based on your feedback we work hard to improve the experience and win our main goal to make better dental work world wide"
        Me.txtLicense2.WatermarkContent = ""
        Me.BackToMainButton.Content = ""
        Me.BackToMainButton2.Content = ""
        Me.RequestActBlock.Text = ""
    End Sub


    ''' <summary>
    ''' Clicks whose OriginalSource is a ContentPresenter are ignored. When ProTrans holds a Grid,
    ''' the offer grids are showing, and the click jumps to tab 4, maps the sender to an offer type
    ''' and copies the grids into the second hosts. When ProTrans holds a StackPanel, the details
    ''' are showing, and the click puts the grids back and restores the buttons.
    ''' </summary>
    Private Sub OfferClick(sender As Object, e As RoutedEventArgs)
        If Not AllowClick Then Return

        ' Only clicks that originate from something other than a ContentPresenter go on to either
        ' branch below.
        If TryCast(e.OriginalSource, ContentPresenter) Is Nothing Then
            If TryCast(Me.ProTrans.Content, Grid) IsNot Nothing Then
                Me.MainTab.SelectedIndex = 4
                ' The sender must be a RadButton, or the cast throws. The names "ClinicButton",
                ' "CenterButton" and "AdvancedButton" map to Case, Treat and Advanced; any other
                ' name leaves TypeOfOffers as it was.
                If CType(sender, Telerik.Windows.Controls.RadButton).Name = "ClinicButton" Then
                    CurrentOfferT.TypeOfOffers = OfferType.Case
                Else
                    If CType(sender, Telerik.Windows.Controls.RadButton).Name = "CenterButton" Then
                        CurrentOfferT.TypeOfOffers = OfferType.Treat
                    Else
                        If CType(sender, Telerik.Windows.Controls.RadButton).Name = "AdvancedButton" Then
                            CurrentOfferT.TypeOfOffers = OfferType.Advanced
                        End If
                    End If
                End If
                Me.BackButton2.Visibility = Visibility.Visible
                ' Copies the grids into the second hosts after TypeOfOffers is set, so their
                ' bindings read the chosen type. The Return below keeps the StackPanel branch from
                ' also running on the same click.
                Me.ClickedOfferAction()
                Return
            End If
            ' Details view is showing: rebuilds the offer grids in the first hosts and resets the
            ' two buttons to match BackButton_Click.
            If TryCast(Me.ProTrans.Content, StackPanel) IsNot Nothing Then
                LoadOfferT()

                Me.BackButton.Visibility = Visibility.Collapsed
                Me.ShowDetailsButton.Visibility = Visibility.Visible
            End If

        End If
    End Sub

    ''' <summary>
    ''' Only changes the tab; host contents and button visibility stay as they are.
    ''' </summary>
    Private Sub BackToMainButton_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles BackToMainButton.Click
        Me.MainTab.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Switches the first hosts to the detail lists. BackButton_Click reverses both visibility
    ''' changes and restores the grids.
    ''' </summary>
    Private Sub ShowDetailsButton_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles ShowDetailsButton.Click
        Me.ShowDetailsButton.Visibility = Visibility.Collapsed
        Me.BackButton.Visibility = Visibility.Visible
        Me.LoadEnglish()
    End Sub

    Private Sub BackButton_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles BackButton.Click
        Me.ShowDetailsButton.Visibility = Visibility.Visible
        Me.BackButton.Visibility = Visibility.Collapsed
        Me.LoadOfferT()
    End Sub

    ''' <summary>
    ''' Leaves the tab-4 view for tab 1 and puts the grids back in the first hosts, because
    ''' ClickedOfferAction placed those same grid instances in the second hosts.
    ''' </summary>
    Private Sub BackButton2_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Me.BackButton2.Visibility = Visibility.Collapsed
        Me.BackButton.Visibility = Visibility.Collapsed
        Me.MainTab.SelectedIndex = 1
        Me.LoadOfferT()
    End Sub

    ''' <summary>
    ''' Tag is an Object and is converted implicitly to the type of AvailablePOS; a button without a
    ''' Tag passes Nothing.
    ''' </summary>
    Private Sub Add_something_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        CurrentOfferT.AvailablePOS = CType(sender, Telerik.Windows.Controls.RadButton).Tag
    End Sub


    ''' <summary>
    ''' Looks up the three named grids inside TypesGrid and shows them in ProTrans, clinictrans and
    ''' CenterTrans, each bound to the current CurrentOfferT. If a name is not found, FindName
    ''' returns Nothing and the DataContext assignment throws.
    ''' </summary>
    Private Sub LoadOfferT()
        Dim GridOrganizationT = DirectCast(Me.TypesGrid.FindName("GridOrganization"), Grid)
        Dim GridProT = DirectCast(Me.TypesGrid.FindName("GridPro"), Grid)
        Dim GridTeamT = DirectCast(Me.TypesGrid.FindName("GridTeam"), Grid)
        ' Each host is cleared before its grid passes through CustomContentPresenter, which is
        ' reused as a one-item staging slot; after the last step it still holds GridTeam.
        Me.ProTrans.Content = Nothing
        GridOrganizationT.DataContext = CurrentOfferT
        Me.CustomContentPresenter.Content = GridOrganizationT
        Me.ProTrans.Content = Me.CustomContentPresenter.Content
        Me.clinictrans.Content = Nothing
        GridProT.DataContext = CurrentOfferT
        Me.CustomContentPresenter.Content = GridProT
        Me.clinictrans.Content = Me.CustomContentPresenter.Content
        Me.CenterTrans.Content = Nothing
        GridTeamT.DataContext = CurrentOfferT
        Me.CustomContentPresenter.Content = GridTeamT
        Me.CenterTrans.Content = Me.CustomContentPresenter.Content
    End Sub

    ''' <summary>
    ''' Same sequence as LoadOfferT, aimed at ProTrans2, ClinicTrans2 and CenterTrans2; FindName
    ''' returns the same grid instances used there.
    ''' </summary>
    Private Sub ClickedOfferAction()
        Dim GridOrganizationT = DirectCast(Me.TypesGrid.FindName("GridOrganization"), Grid)
        Dim GridProT = DirectCast(Me.TypesGrid.FindName("GridPro"), Grid)
        Dim GridTeamT = DirectCast(Me.TypesGrid.FindName("GridTeam"), Grid)
        Me.ProTrans2.Content = Nothing
        GridOrganizationT.DataContext = CurrentOfferT
        Me.CustomContentPresenter.Content = GridOrganizationT
        Me.ProTrans2.Content = Me.CustomContentPresenter.Content
        Me.ClinicTrans2.Content = Nothing
        GridProT.DataContext = CurrentOfferT
        Me.CustomContentPresenter.Content = GridProT
        Me.ClinicTrans2.Content = Me.CustomContentPresenter.Content
        Me.CenterTrans2.Content = Nothing
        GridTeamT.DataContext = CurrentOfferT
        Me.CustomContentPresenter.Content = GridTeamT
        Me.CenterTrans2.Content = Me.CustomContentPresenter.Content
    End Sub

    ''' <summary>
    ''' Fills the first three hosts with the Search_Stack, El3jada_Stack and Guidanc_Stack panels,
    ''' each bound to a freshly built activity list. A StackPanel in ProTrans is how OfferClick
    ''' recognises this view.
    ''' </summary>
    Private Sub LoadEnglish()
        Dim detail_stack_searching As StackPanel = DirectCast(Me.TypesGrid.FindName("Search_Stack"), StackPanel)
        Dim detail_stack_searching2 As StackPanel = DirectCast(Me.TypesGrid.FindName("El3jada_Stack"), StackPanel)
        Dim detail_stack_searching3 As StackPanel = DirectCast(Me.TypesGrid.FindName("Guidanc_Stack"), StackPanel)
        Me.ProTrans.Content = Nothing
        detail_stack_searching.DataContext = LoadEnglishSeachRedlist()
        Me.CustomContentPresenter.Content = detail_stack_searching
        Me.ProTrans.Content = Me.CustomContentPresenter.Content
        Me.clinictrans.Content = Nothing
        detail_stack_searching2.DataContext = LoadEnglishEl3jadaRedlist()
        Me.CustomContentPresenter.Content = detail_stack_searching2
        Me.clinictrans.Content = Me.CustomContentPresenter.Content
        Me.CenterTrans.Content = Nothing
        detail_stack_searching3.DataContext = LoadenglishGuidanceRedlist()
        Me.CustomContentPresenter.Content = detail_stack_searching3
        Me.CenterTrans.Content = Me.CustomContentPresenter.Content
    End Sub

    ''' <summary>
    ''' Builds four items with IDs 1 to 4 in display order. Arabic gets Arabic names and every other
    ''' language gets the English ones. Each call returns a new list, so reopening the details
    ''' rebuilds it.
    ''' </summary>
    Private Function LoadEnglishSeachRedlist() As List(Of ActivityEn)
        Dim ActivityEnList = New List(Of ActivityEn)()

        If Generals.CurrentLanguage = ProgramLanguage.Arabic Then

            Dim searctActivity1 = New ActivityEn With {.ActivityID = 1, .ActivityName = "ICD 10 إمكانية البحث عن كودات الأمراض"}
            Dim searctActivity2 = New ActivityEn With {.ActivityID = 2, .ActivityName = "CDT إمكانية بسهولة البحث عن كودات العلاجات"}
            Dim searctActivity3 = New ActivityEn With {.ActivityID = 3, .ActivityName = "الادوية مع المعلومات الكاملة لجميع انواع المرضى"}
            Dim searctActivity4 = New ActivityEn With {.ActivityID = 4, .ActivityName = "مجموعة أعضاء الفرق من معامل ومراكز تشخيص و مراكز تصوير الأشعة"}
            ActivityEnList.Add(searctActivity1)
            ActivityEnList.Add(searctActivity2)
            ActivityEnList.Add(searctActivity3)
            ActivityEnList.Add(searctActivity4)
        Else

            Dim searctActivity1 = New ActivityEn With {.ActivityID = 1, .ActivityName = "ICD 10 codes Included with Latest releases Easy search"}
            Dim searctActivity2 = New ActivityEn With {.ActivityID = 2, .ActivityName = "CDT codes Included with Latest releases Easy search"}
            Dim searctActivity3 = New ActivityEn With {.ActivityID = 3, .ActivityName = "Drugs with FDA doses and shapes + Add your own"}
            Dim searctActivity4 = New ActivityEn With {.ActivityID = 4, .ActivityName = "Optima modules are accessible"}
            ActivityEnList.Add(searctActivity1)
            ActivityEnList.Add(searctActivity2)
            ActivityEnList.Add(searctActivity3)
            ActivityEnList.Add(searctActivity4)

        End If
        Return ActivityEnList
    End Function

    ''' <summary>
    ''' Five items with IDs 1 to 5, chosen by language the same way as LoadEnglishSeachRedlist.
    ''' </summary>
    Private Function LoadEnglishEl3jadaRedlist() As List(Of ActivityEn)
        Dim ActivityEnList = New List(Of ActivityEn)()

        If Generals.CurrentLanguage = ProgramLanguage.Arabic Then

            Dim El3jada1 = New ActivityEn With {.ActivityID = 1, .ActivityName = "تحديثات كودات الأمراض"}
            Dim El3jada2 = New ActivityEn With {.ActivityID = 2, .ActivityName = "تحديثات كودات العلاجات"}
            Dim El3jada3 = New ActivityEn With {.ActivityID = 3, .ActivityName = "تحديثات الأدوية"}
            Dim El3jada4 = New ActivityEn With {.ActivityID = 4, .ActivityName = "تحديثات وتطوير مستمر وحل المشاكل"}
            Dim El3jada5 = New ActivityEn With {.ActivityID = 5, .ActivityName = "عروض و خصومات خاصة للمستخدمين (المعامل او التطبيق)"}
            ActivityEnList.Add(El3jada1)
            ActivityEnList.Add(El3jada2)
            ActivityEnList.Add(El3jada3)
            ActivityEnList.Add(El3jada4)
            ActivityEnList.Add(El3jada5)
        Else

            Dim El3jada1 = New ActivityEn With {.ActivityID = 1, .ActivityName = "ICD Codes Updates"}
            Dim El3jada2 = New ActivityEn With {.ActivityID = 2, .ActivityName = "CDT codes Updates"}
            Dim El3jada3 = New ActivityEn With {.ActivityID = 3, .ActivityName = "Drugs Updates"}
            Dim El3jada4 = New ActivityEn With {.ActivityID = 4, .ActivityName = "Software updates & bugs fix"}
            Dim El3jada5 = New ActivityEn With {.ActivityID = 5, .ActivityName = "Special Prices to Labs/Mobiles Users"}
            ActivityEnList.Add(El3jada1)
            ActivityEnList.Add(El3jada2)
            ActivityEnList.Add(El3jada3)
            ActivityEnList.Add(El3jada4)
            ActivityEnList.Add(El3jada5)
        End If
        Return ActivityEnList
    End Function

    ''' <summary>
    ''' Six items with IDs 1 to 6, chosen by language; item 6 has the same English text in both
    ''' branches.
    ''' </summary>
    Private Function LoadenglishGuidanceRedlist() As List(Of ActivityEn)

        Dim ActivityEnList = New List(Of ActivityEn)()

        If Generals.CurrentLanguage = ProgramLanguage.Arabic Then

            Dim Gguidance1 = New ActivityEn With {.ActivityID = 1, .ActivityName = "كيفية استخدام البرنامج الصحيح"}
            Dim Gguidance2 = New ActivityEn With {.ActivityID = 2, .ActivityName = "كيفية إضافة الأدوية الخاصة بك إلى مكتبة الأدوية"}
            Dim Gguidance3 = New ActivityEn With {.ActivityID = 3, .ActivityName = "كيفية إرسال الأدوية إلى مرضاك"}
            Dim Gguidance4 = New ActivityEn With {.ActivityID = 4, .ActivityName = "كيفية إنشاء الأشعة و المعامل الخاصة بك و الطريقة المثلى لاستخدامها"}
            Dim Gguidance5 = New ActivityEn With {.ActivityID = 5, .ActivityName = "كيفية إنشاء المواعيد و الطريقة المثلى لاستخدامها"}
            Dim Gguidance6 = New ActivityEn With {.ActivityID = 6, .ActivityName = "Automatic manual file will be created for user’s device"}
            ActivityEnList.Add(Gguidance1)
            ActivityEnList.Add(Gguidance2)
            ActivityEnList.Add(Gguidance3)
            ActivityEnList.Add(Gguidance4)
            ActivityEnList.Add(Gguidance5)
            ActivityEnList.Add(Gguidance6)
        Else
            Dim Gguidance1 = New ActivityEn With {.ActivityID = 1, .ActivityName = "Give instructions to customer on ways to use the software"}
            Dim Gguidance2 = New ActivityEn With {.ActivityID = 2, .ActivityName = "Guidance to customer’s doctor on how to add his medications to drugs lib."}
            Dim Gguidance3 = New ActivityEn With {.ActivityID = 3, .ActivityName = "How to send to his patient"}
            Dim Gguidance4 = New ActivityEn With {.ActivityID = 4, .ActivityName = "instructions on creating Lab in the program and how to use it"}
            Dim Gguidance5 = New ActivityEn With {.ActivityID = 5, .ActivityName = "instructions on creating appoinments"}
            Dim Gguidance6 = New ActivityEn With {.ActivityID = 6, .ActivityName = "Automatic manual file will be created for user’s device"}

            ActivityEnList.Add(Gguidance1)
            ActivityEnList.Add(Gguidance2)
            ActivityEnList.Add(Gguidance3)
            ActivityEnList.Add(Gguidance4)
            ActivityEnList.Add(Gguidance5)
            ActivityEnList.Add(Gguidance6)
        End If
        Return ActivityEnList
    End Function

    ''' <summary>
    ''' Sets the direction on the loaded TextBlock itself, which overrides what it would inherit
    ''' from the page direction set in the language methods. Arabic gives LeftToRight and any other
    ''' language gives RightToLeft.
    ''' </summary>
    Private Sub TextBlock_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Select Case Generals.CurrentLanguage
            Case ProgramLanguage.Arabic
                CType(sender, TextBlock).FlowDirection = FlowDirection.LeftToRight
                Exit Select
            Case Else
                CType(sender, TextBlock).FlowDirection = FlowDirection.RightToLeft
                Exit Select
        End Select
    End Sub

    ''' <summary>
    ''' The button's DataContext, cast to R, is removed from BlackList, RedList and GoldList in
    ''' turn. Each of the three Remove calls runs whatever the earlier ones returned.
    ''' </summary>
    Private Sub RemoveItem_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Dim Offer As R = CType(sender, RadButton).DataContext
        Dim ReduceBlackList As Boolean = CurrentOfferT.BlackList.Remove(Offer)
        Dim ReduceRedList As Boolean = CurrentOfferT.RedList.Remove(Offer)
        Dim ReduceGoldList As Boolean = CurrentOfferT.GoldList.Remove(Offer)
    End Sub

    ''' <summary>
    ''' Sets the Run's text as it loads, Arabic or else English, separately from GetMainBlocksLang.
    ''' </summary>
    Private Sub Run_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs)
        If Generals.CurrentLanguage = ProgramLanguage.Arabic Then
            CType(sender, Run).Text = "شرح البرنامج"
        Else
            CType(sender, Run).Text = "Support Package"
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as Run_Loaded, for the updates heading TextBlock.
    ''' </summary>
    Private Sub UpdatesBlock_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs)
        If Generals.CurrentLanguage = ProgramLanguage.Arabic Then
            CType(sender, TextBlock).Text = "تحديثات البرنامح"
        Else
            CType(sender, TextBlock).Text = "Software Update"
        End If
    End Sub

    Private Sub btnLogin_Click(sender As Object, e As RoutedEventArgs)

    End Sub

    ''' <summary>
    ''' Item type for the three activity lists; ActivityID is the item's 1-based position and
    ''' ActivityName its display text.
    ''' </summary>
    Private NotInheritable Class ActivityEn
        Public Property ActivityID As Integer
        Public Property ActivityName As String
    End Class
End Class
