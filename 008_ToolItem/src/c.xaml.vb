' Context menu that caches its owner's person on load, then, when its flag image loads, resolves
' that person's country, or a default, and shows its flag. The menu's Loaded must run first, since
' the lookup reads the cached person.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Imaging
Imports Prilefen.Valmetec.Managment
Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.RibbonView

Partial Public Class q
    Inherits RadContextMenu

    Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private CurrentPerson As DDB.People
    Private Sub PXContextMenu_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        CurrentPerson = CUSR.GetPerson(OWNER(Me))
    End Sub


    Private Sub PXContextMenu_Opened(sender As Object, e As RoutedEventArgs)

    End Sub
    ''' <summary>
    ''' A set CID that matches no Code gives Nothing, not the default.
    ''' </summary>
    Private Function GetCountry() As Object
        If CurrentPerson.CID IsNot Nothing Then
            Return CvCnv.Where(Function(c) c.Code = CurrentPerson.CID).Select(Function(c) c).FirstOrDefault
        End If
        Return CUSR.CountryDefault
    End Function
    Private Sub Image_Loaded(sender As Object, e As RoutedEventArgs)

        Dim Country As SOLMENO.Country = GetCountry()
        DirectCast(sender, FlagImage).CountryID = Country
        Dim Cnv As New SOLMENO.CountryFlagConverter
        ' Without a country, CountryID becomes Nothing and Source stays unchanged.
        If Country IsNot Nothing Then
            ' The converted path must form an absolute URI.
            Dim Path = Cnv.Convert(Country.CountryFlagPath, Nothing, Nothing, System.Globalization.CultureInfo.CurrentCulture)
            DirectCast(sender, FlagImage).Source = New BitmapImage(New Uri(CStr(Path), UriKind.Absolute))
        End If

    End Sub

End Class
