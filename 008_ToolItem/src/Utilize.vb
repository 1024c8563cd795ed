Imports System.Globalization
Imports System.Windows.Markup

Namespace Global.Utilize
    ''' <summary>
    ''' The invoice's captions (Invoice.xaml and code), read from the string table by name.
    ''' </summary>
    Public NotInheritable Class Descipline
        ''' <summary>
        ''' Invoice captions are looked up in StringTable by key name, in two ways. Descipline's
        ''' shared read-only properties run their Lookup once, when the class is first used, and
        ''' then keep those values. DesciplineExtension looks its name up again each time the XAML
        ''' applies it. Two more markup extensions let XAML build values inline: ClinicLogoConverter
        ''' turns a file path into an image, and ConvertToThickness turns margin text into a
        ''' Thickness.
        ''' </summary>
        Public Shared ReadOnly Property AccountNumber As String = StringTable.Lookup("AccountNumber")
        Public Shared ReadOnly Property DNm As String = StringTable.Lookup("DNm")
        Public Shared ReadOnly Property DateT As String = StringTable.Lookup("DateT")
        Public Shared ReadOnly Property Discount As String = StringTable.Lookup("Discount")
        Public Shared ReadOnly Property Dues As String = StringTable.Lookup("Dues")
        Public Shared ReadOnly Property Ins As String = StringTable.Lookup("Ins")
        Public Shared ReadOnly Property Insur As String = StringTable.Lookup("Insur")
        Public Shared ReadOnly Property Insur1 As String = StringTable.Lookup("Insur1")
        Public Shared ReadOnly Property Insur2 As String = StringTable.Lookup("Insur2")
        Public Shared ReadOnly Property Insur4 As String = StringTable.Lookup("Insur4")
        Public Shared ReadOnly Property Insur5 As String = StringTable.Lookup("Insur5")
        Public Shared ReadOnly Property Landcape As String = StringTable.Lookup("Landcape")
        Public Shared ReadOnly Property NowDate As String = StringTable.Lookup("NowDate")
        Public Shared ReadOnly Property NowNo As String = StringTable.Lookup("NowNo")
        Public Shared ReadOnly Property PNm As String = StringTable.Lookup("PNm")
        Public Shared ReadOnly Property Receipt As String = StringTable.Lookup("Receipt")
        Public Shared ReadOnly Property SeqT As String = StringTable.Lookup("SeqT")
        Public Shared ReadOnly Property TreaCode As String = StringTable.Lookup("TreaCode")
        Public Shared ReadOnly Property TreaName As String = StringTable.Lookup("TreaName")
        Public Shared ReadOnly Property TreatPrice As String = StringTable.Lookup("TreatPrice")
        Public Shared ReadOnly Property VatReg As String = StringTable.Lookup("VatReg")
        Public Shared ReadOnly Property lblDoctor As String = StringTable.Lookup("lblDoctor")
        Public Shared ReadOnly Property toxeParzone As String = StringTable.Lookup("toxeParzone")
    End Class

    ''' <summary>
    ''' {Syrutil:Descipline Name} in the XAML: the caption of that name from the string table.
    ''' </summary>
    Public Class DesciplineExtension
        Inherits MarkupExtension
        ''' <summary>
        ''' Set once from the markup's positional argument, as in {Syrutil:Descipline
        ''' AccountNumber}, and used only as the lookup key.
        ''' </summary>
        Private ReadOnly Name As String

        Public Sub New(name As String)
            Me.Name = name
        End Sub

        ''' <summary>
        ''' The Lookup runs on every call, so a caption reflects the string table when the markup is
        ''' applied, not when the program started.
        ''' </summary>
        Public Overrides Function ProvideValue(serviceProvider As IServiceProvider) As Object
            Return StringTable.Lookup(Name)
        End Function
    End Class

    ''' <summary>
    ''' The clinic logo: a file path (absolute, or relative to the program's folder) becomes the
    ''' image; an empty or missing file gives no image.
    ''' </summary>
    Public Class ClinicLogoConverter
        Inherits MarkupExtension
        Implements IValueConverter

        ''' <summary>
        ''' TryCast turns a non-string value into Nothing, which the empty check then answers with
        ''' no image.
        ''' </summary>
        Public Function Convert(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.Convert
            Dim file As String = TryCast(value, String)
            If String.IsNullOrEmpty(file) Then Return Nothing
            ' Path.Combine returns the second path unchanged when it is rooted, so absolute paths
            ' pass through as they are. A relative "logo.png" becomes BaseDirectory\logo.png.
            Dim full As String = IO.Path.Combine(AppContext.BaseDirectory, file)
            ' A missing file returns Nothing instead of handing BitmapImage a path it cannot load.
            If Not IO.File.Exists(full) Then Return Nothing
            Return New BitmapImage(New Uri(full))
        End Function

        ''' <summary>
        ''' The converter only goes one way, so a TwoWay binding that writes back reaches this and
        ''' throws.
        ''' </summary>
        Public Function ConvertBack(value As Object, targetType As Type, parameter As Object, culture As CultureInfo) As Object Implements IValueConverter.ConvertBack
            Throw New NotSupportedException()
        End Function

        ''' <summary>
        ''' Returning itself lets XAML write Converter={...} inline without declaring a resource.
        ''' </summary>
        Public Overrides Function ProvideValue(serviceProvider As IServiceProvider) As Object
            Return Me
        End Function
    End Class

    ''' <summary>
    ''' A margin written as text in the XAML ("5 5", "-5 0 0 0").
    ''' </summary>
    Public Class ConvertToThickness
        Inherits MarkupExtension
        Private ReadOnly Text As String

        Public Sub New(text As String)
            Me.Text = text
        End Sub

        Public Overrides Function ProvideValue(serviceProvider As IServiceProvider) As Object
            ' Spaces become commas so ThicknessConverter can parse the text in invariant culture.
            ' "5 5" becomes "5,5", giving left and right 5 and top and bottom 5. "-5 0 0 0" gives
            ' left -5 and the other sides 0.
            Return CType(New ThicknessConverter().ConvertFromInvariantString(Text.Replace(" ", ",")), Thickness)
        End Function
    End Class
End Namespace
