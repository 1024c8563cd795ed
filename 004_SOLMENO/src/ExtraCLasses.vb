Option Explicit On
Imports PRILEFEN.DENTEX.SYNC
Imports DDB

Imports Telerik.Windows.Controls
Imports System.Globalization
Imports System.IO
Imports System.ComponentModel
Imports System.Xml.Serialization
Imports System.IO.IsolatedStorage
Imports System.Windows
Imports System.Windows.Media
Imports System.Windows.Media.Effects
Imports System.Text

''' <summary>
''' Generic class to handle serialization of object.
''' </summary>
Public Structure ObjectXMLSerializer(Of T As Class)

#Region "Public"
    ''' <summary>
    ''' Load serialized object from file.
    ''' </summary>
    ''' <param name="path">Path referer to file content serialized object.</param>
    ''' <returns>Object deserailized from filePath.</returns>
    Public Function Load(ByVal path As String) As T
        Return LoadFromFile(Nothing, path, Nothing)
    End Function

    ''' <summary>
    ''' Load serialized object from file.
    ''' </summary>
    ''' <param name="path">Path referer to file content serialized object.</param>
    ''' <param name="serializedFormat">Enumeration.XML to specify output format of the serialization
    ''' as XML or Binary.</param>
    ''' <returns>Object deserailized from filePath.</returns>
    Public Function Load(ByVal path As String, ByVal serializedFormat As SerializedFormat) As T
        Dim serializableObject As T = Nothing

        Select Case serializedFormat

            Case SerializedFormat.Binary

                serializableObject = LoadBinaryObjectFromFile(path, Nothing)


            Case Else

                serializableObject = LoadFromFile(Nothing, path, Nothing)

        End Select

        Return serializableObject
    End Function

    ''' <summary>
    ''' Load serialized object from file.
    ''' </summary>
    ''' <param name="path">Path referer to file content serialized object.</param>
    ''' <param name="extraTypes">Type of any objects that might be serialized as well.</param>
    ''' <returns>Object deserailized from filePath.</returns>
    Public Function Load(ByVal path As String, ByVal extraTypes() As Type) As T
        Return LoadFromFile(extraTypes, path, Nothing)
    End Function

    ''' <summary>
    ''' Load serialized object from file.
    ''' </summary>
    ''' <param name="fileName">File id content which we want deserialized object.</param>
    ''' <param name="isolatedStorageDirectory">In which directory isolated file which
    ''' content serialized object.</param>
    ''' <returns>Object deserailized from filePath.</returns>
    Public Function Load(ByVal fileName As String, ByVal isolatedStorageDirectory As IsolatedStorageFile) As T
        Return LoadFromFile(Nothing, fileName, isolatedStorageDirectory)
    End Function

    ''' <summary>
    ''' Load serialized object from file.
    ''' </summary>
    ''' <param name="fileName">File id content which we want deserialized object.</param>
    ''' <param name="isolatedStorageDirectory">In which directory isolated file which
    ''' content serialized object.</param>
    ''' <param name="serializedFormat">Enumeration.XML to specify output format of the serialization
    ''' as XML or Binary.</param>
    ''' <returns>Object deserailized from filePath.</returns>
    Public Function Load(ByVal fileName As String, ByVal isolatedStorageDirectory As IsolatedStorageFile,
                         ByVal serializedFormat As SerializedFormat) As T
        Dim serializableObject As T = Nothing

        Select Case serializedFormat

            Case SerializedFormat.Binary

                serializableObject = LoadBinaryObjectFromFile(fileName, isolatedStorageDirectory)


            Case Else

                serializableObject = LoadFromFile(Nothing, fileName, isolatedStorageDirectory)

        End Select

        Return serializableObject
    End Function

    ''' <summary>
    ''' Load serialized object from file.
    ''' </summary>
    ''' <param name="fileName">File id content which we want deserialized object.</param>
    ''' <param name="isolatedStorageDirectory">In which directory isolated file which
    ''' content serialized object.</param>
    ''' <param name="extraTypes">Type of any objects that might be serialized as well.</param>
    ''' <returns>Object deserailized from filePath.</returns>
    Public Function Load(ByVal fileName As String, ByVal isolatedStorageDirectory As IsolatedStorageFile,
                         ByVal extraTypes() As Type) As T
        Return LoadFromFile(extraTypes, fileName, isolatedStorageDirectory)
    End Function

    ''' <summary>
    ''' Save serializable object of type for example Person (myFamily) in file and load him in 
    ''' format of <see cref="T:System.Type"></see> generici. Default output format XML.
    ''' </summary>
    ''' <param name="serializableObject">Object of type for example Person (myFamily) in file which we want to Save.</param>
    ''' <param name="path">Output path file of serialized object example MyFamily.xml</param>
    Public Sub Save(ByVal serializableObject As T, ByVal path As String)
        SaveToFile(serializableObject, Nothing, path, Nothing)
    End Sub

    ''' <summary>
    ''' Save serializable object of type for example Person (myFamily) as Binary object in file
    ''' and load him in format of <see cref="T:System.Type"></see>.
    ''' </summary>
    ''' <param name="serializableObject">Object of type for example Person (myFamily) in file which we want to Save.</param>
    ''' <param name="path">Output path file of serialized object example MyFamily.xml</param>
    ''' <param name="serializedFormat">Enumeration.XML to specify output format of the serialization
    ''' as XML or Binary.</param>
    Public Sub Save(ByVal serializableObject As T, ByVal path As String,
                    ByVal serializedFormat As SerializedFormat)


        Select Case serializedFormat

            Case SerializedFormat.Binary

                SaveBinaryObjectToFile(serializableObject, path, Nothing)
            Case Else

                SaveToFile(serializableObject, Nothing, path, Nothing)

        End Select

    End Sub

    ''' <summary>
    ''' Save serializable object of type for example Person (myFamily) in file and load him in 
    ''' format xml <see cref="T:System.Type"></see>.
    ''' </summary>
    ''' <param name="serializableObject">Object of type for example Person (myFamily) in file which we want to Save.</param>
    ''' <param name="path">Output path file of serialized object example MyFamily.xml</param>
    ''' <param name="extraTypes">Types of Personal type objects that might be serialized as well.</param>
    Public Sub Save(ByVal serializableObject As T, ByVal path As String, ByVal extraTypes() As Type)
        SaveToFile(serializableObject, extraTypes, path, Nothing)
    End Sub

    ''' <summary>
    ''' Save serializable object of type for example Person (myFamily) in IsolatedStorage file and load him in 
    ''' format of <see cref="T:System.Type"></see> generici. Default output format XML.
    ''' </summary>
    ''' <param name="serializableObject">Object of type for example Person (myFamily) in file which we want to Save.</param>
    ''' <param name="fileName">Path in which we want save to isolated file of user.</param>
    ''' <param name="isolatedStorageDirectory">In which directory isolated file which
    ''' content serialized object. For more information plz Refer ISF <see cref="T:System.IO.IsolatedStorage.IsolatedStorageFile"></see>.</param>
    Public Sub Save(ByVal serializableObject As T, ByVal fileName As String,
                    ByVal isolatedStorageDirectory As IsolatedStorageFile)
        SaveToFile(serializableObject, Nothing, fileName, isolatedStorageDirectory)
    End Sub

    ''' <summary>
    ''' Save serializable object of type for example Person (myFamily) in IsolatedStorage file as Binary object in file
    ''' and load him in format of <see cref="T:System.Type"></see>.
    ''' </summary>
    ''' <param name="serializableObject">Object of type for example Person (myFamily) in file which we want to Save.</param>
    ''' <param name="fileName">Path in which we want save to isolated file of user.</param>
    ''' <param name="isolatedStorageDirectory">In which directory isolated file which
    ''' content serialized object. For more information plz Refer ISF <see cref="T:System.IO.IsolatedStorage.IsolatedStorageFile"></see>.</param>
    ''' <param name="serializedFormat">Enumeration.XML to specify output format of the serialization
    ''' as XML or Binary.</param>
    Public Sub Save(ByVal serializableObject As T, ByVal fileName As String,
                    ByVal isolatedStorageDirectory As IsolatedStorageFile,
                    ByVal serializedFormat As SerializedFormat)

        Select Case serializedFormat

            Case SerializedFormat.Binary

                SaveBinaryObjectToFile(serializableObject, fileName, isolatedStorageDirectory)

            Case Else

                SaveToFile(serializableObject, Nothing, fileName, isolatedStorageDirectory)


        End Select
    End Sub

    ''' <summary>
    ''' Save serializable object of type for example Person (myFamily) in IsolatedStorage file and load him in 
    ''' format xml <see cref="T:System.Type"></see>.
    ''' </summary>
    ''' <param name="serializableObject">Object of type for example Person (myFamily) in file which we want to Save.</param>
    ''' <param name="fileName">Path in which we want save to isolated file of user.</param>
    ''' <param name="isolatedStorageDirectory">In which directory isolated file which
    ''' content serialized object. For more information plz Refer ISF <see cref="T:System.IO.IsolatedStorage.IsolatedStorageFile"></see>.</param>
    ''' <param name="extraTypes">Types of Personal type objects that might be serialized as well.</param>
    Public Sub Save(ByVal serializableObject As T, ByVal fileName As String,
                    ByVal isolatedStorageDirectory As IsolatedStorageFile,
                    ByVal extraTypes() As Type)
        SaveToFile(serializableObject, extraTypes, fileName, isolatedStorageDirectory)
    End Sub

#End Region

#Region "Private"
    ''' <summary>
    ''' Save tomember variables needed for serialization procces.
    ''' </summary>
    ''' <param name="fileName">Storage Path of serialized object.</param>
    ''' <param name="isolatedStorageDirectory">In which directory we want Serialized.</param>
    ''' <returns>FileStream of serialized object.</returns>
    Private Function SetMembers(ByVal isolatedStorageDirectory As IsolatedStorageFile,
                                ByVal fileName As String) As FileStream

        Dim myFileStream As FileStream = Nothing
        If (isolatedStorageDirectory Is Nothing) Then

            'Into a file stream of Windows.
            myFileStream = New FileStream(fileName, FileMode.OpenOrCreate)
        Else
            'Create a new isolated storage stream for writing.
            myFileStream = New IsolatedStorageFileStream(fileName, FileMode.OpenOrCreate, isolatedStorageDirectory)

        End If
        Return myFileStream

    End Function

    ''' <summary>
    ''' Load serialized object from File as Binary.
    ''' </summary>
    ''' <param name="fileName">Path from which we want load serialized object.</param>
    ''' <param name="isolatedStorageDirectory">In which directory we want Serialized.</param>
    ''' <returns>Deserializable object</returns>
    Private Function LoadBinaryObjectFromFile(ByVal fileName As String,
                                              ByVal isolatedStorageDirectory As IsolatedStorageFile) As T
        Dim serealizableObject As T = Nothing

        Dim xfile As FileStream = Nothing
        Try
            If (isolatedStorageDirectory Is Nothing) Then
                xfile = New FileStream(fileName, FileMode.Open)
            Else
                xfile = New IsolatedStorageFileStream(fileName, FileMode.Open, isolatedStorageDirectory)
            End If

            Dim xBinaryFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter

            'Load object from stream.
            serealizableObject = TryCast(xBinaryFormatter.Deserialize(xfile), T)
        Finally
            If Not xfile Is Nothing Then
                'Close the file.
                xfile.Close()
            End If
        End Try

        Return serealizableObject
    End Function

    ''' <summary>
    ''' Load serialized object from File.
    ''' </summary>
    ''' <param name="extraTypes">Types of Personal type objects that might be serialized as well.</param>
    ''' <param name="fileName">Path from which we want load serialized object.</param>
    ''' <param name="isolatedStorageDirectory">In which directory we want Serialized.</param>
    ''' <returns>Deserializable object.</returns>
    Private Function LoadFromFile(ByVal extraTypes() As Type, ByVal fileName As String,
                                  ByVal isolatedStorageDirectory As IsolatedStorageFile) As T
        Dim serealizableObject As T = Nothing

        ' Declare a TextReader.
        Dim xreader As TextReader = Nothing
        Try
            'Set Members.
            xreader = GetReader(isolatedStorageDirectory, fileName)

            'Deserialize objects.
            serealizableObject = TryCast(GetObjectXmlSerializer(extraTypes).Deserialize(xreader), T)
        Finally
            If Not xreader Is Nothing Then

                'Close TextReader.
                xreader.Close()

            End If
        End Try
        Return serealizableObject
    End Function

    ''' <summary>
    ''' Set TextReaders.
    ''' </summary>
    ''' <param name="isolatedStorageDirectory">In which directory we want Serialized.</param>
    ''' <param name="fileName">Output path file of serialized object example MyFamily.xml</param>
    ''' <returns>TextReader.</returns>
    Private Function GetReader(ByVal isolatedStorageDirectory As IsolatedStorageFile,
                               ByVal fileName As String) As TextReader
        Dim xreader As TextReader = Nothing

        If (isolatedStorageDirectory Is Nothing) Then

            'IsolatedStorage not exists.
            xreader = File.OpenText(fileName)
        Else

            'Open file in an isolated Storage.
            xreader = New StreamReader(CType(New IsolatedStorageFileStream(fileName, FileMode.Open,
                                                                           isolatedStorageDirectory), Stream))
        End If
        Return xreader

    End Function

    ''' <summary>
    ''' Set Writers.
    ''' </summary>
    ''' <param name="isolatedStorageDirectory">In which directory we want Serialized.</param>
    ''' <param name="fileName">Output path file of serialized object example MyFamily.xml</param>
    ''' <returns>TextWriter</returns>
    Private Function GetWriter(ByVal isolatedStorageDirectory As IsolatedStorageFile,
                               ByVal fileName As String) As TextWriter
        Dim xwriter As TextWriter = Nothing

        If (isolatedStorageDirectory Is Nothing) Then

            'IsolatedStorage not exists;We are using de default Storage Windows.
            xwriter = File.CreateText(fileName)
        Else

            'Create file in a isolatedStorage.
            xwriter = New StreamWriter(CType(New IsolatedStorageFileStream(fileName, FileMode.Create,
                                                                           isolatedStorageDirectory), Stream))
        End If

        Return xwriter
    End Function

    ''' <summary>
    ''' Create Serializer.
    ''' </summary>
    ''' <param name="extraTypes">Types of Personal type objects that might be serialized as well.</param>
    ''' <returns>New Instance of serializer.</returns>
    Private Function GetObjectXmlSerializer(ByVal extraTypes() As Type) As XmlSerializer
        Dim serializableObjectOfTypeT As Type = GetType(T)
        Dim xserializer As XmlSerializer = Nothing
        If (extraTypes Is Nothing) Then

            'Serializer not have need of any other type.
            xserializer = New XmlSerializer(serializableObjectOfTypeT)
        Else

            'Serializer have need of another type to need extra types array.
            xserializer = New XmlSerializer(serializableObjectOfTypeT, extraTypes)

        End If

        Return xserializer
    End Function

    ''' <summary>
    ''' Save serializable object of type as XML
    ''' </summary>
    ''' <param name="serializableObject">Object of type for example
    ''' Person (myFamily) in file which we want to Save.</param>
    ''' <param name="extraTypes">Types of Personal type objects that might be serialized as well.</param>
    ''' <param name="fileName">Output path file of serialized object example MyFamily.xml</param>
    ''' <param name="isolatedStorageDirectory">In which directory we want Serialized</param>
    Private Sub SaveToFile(ByVal serializableObject As T, ByVal extraTypes() As Type, ByVal fileName As String,
                           ByVal isolatedStorageDirectory As IsolatedStorageFile)
        'Declare TextWriter.
        Dim xwriter As TextWriter = Nothing

        Try
            'Set Members
            xwriter = GetWriter(isolatedStorageDirectory, fileName)

            'Serialize objecs.
            GetObjectXmlSerializer(extraTypes).Serialize(xwriter, serializableObject)
        Finally
            If Not xwriter Is Nothing Then

                'Close TextWriter.
                xwriter.Close()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Save serializable object of type as Binary
    ''' </summary>
    ''' <param name="serializableObject">Object of type for example
    ''' Person (myFamily) in file which we want to Save.</param>
    ''' <param name="fileName">Output path file of serialized object example MyFamily.xml</param>
    ''' <param name="isolatedStorageDirectory">In which directory we want Serialized</param>
    Private Sub SaveBinaryObjectToFile(ByVal serializableObject As T, ByVal fileName As String,
                                       ByVal isolatedStorageDirectory As IsolatedStorageFile)
        Dim xfile As FileStream = Nothing
        Try
            xfile = SetMembers(isolatedStorageDirectory, fileName)
            xfile.SetLength(0)

            Dim xBinaryFormatter As New Runtime.Serialization.Formatters.Binary.BinaryFormatter
            'Save object to stream
            xBinaryFormatter.Serialize(xfile, serializableObject)
        Finally
            If Not xfile Is Nothing Then
                'Close the file.
                xfile.Close()
            End If
        End Try
    End Sub
#End Region

End Structure
''' <summary>
''' A visual representation of an object which has both a value and a decription.
''' </summary>
Public Class ValueDescription

#Region "Members"

    ''' <summary>
    ''' Stores the item's value.
    ''' </summary>
    Private _value As Object

    ''' <summary>
    ''' Stores the item's description.
    ''' </summary>
    Private _description As Object

#End Region

#Region "Public Properties"

    ''' <summary>
    ''' Item Value.
    ''' </summary>
    ''' <value>
    ''' object.
    ''' </value>
    Public Property Value As Object
        Get
            Return _value
        End Get
        Set(value As Object)
            _value = DirectCast(value, Object)
        End Set
    End Property

    ''' <summary>
    ''' Item Description.
    ''' </summary>
    ''' <value>
    ''' object.
    ''' </value>
    Public Property Description As Object
        Get
            Return _description
        End Get
        Set(value As Object)
            _description = DirectCast(value, Object)
        End Set
    End Property

#End Region

End Class
''' <summary>
''' IC Tyoe to Name Converter.
''' </summary>
''' <remarks></remarks>
Public Class ICtype_To_nameConverter
    Implements System.Windows.Data.IValueConverter

    ''' <summary>
    ''' Converts a Identification by it's Type.
    ''' </summary>
    ''' <param name="value">The value that is produced by the binding source.</param>
    ''' <param name="targetType">string :The type of the binding target property.</param>
    ''' <param name="parameter">The converter parameter to use.</param>
    ''' <param name="culture">The culture to use in the converter.</param>
    ''' <returns>
    '''  Returns the name of the identification type.
    ''' </returns>
    ''' <remarks></remarks>
    Public Function Convert(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert

        Select Case value

            Case 1
                Return DetailResources.STR_ID_TYP1

            Case 2
                Return DetailResources.STR_ID_TYP2

            Case 3
                Return DetailResources.STR_ID_TYP3

            Case 4
                Return DetailResources.STR_ID_TYP4

            Case 5
                Return DetailResources.STR_ID_TYP5

            Case 6
                Return DetailResources.STR_ID_TYP6

            Case 7
                Return DetailResources.STR_ID_TYP7

            Case 8
                Return DetailResources.STR_ID_TYP8

            Case 9
                Return DetailResources.STR_ID_TYP9

            Case 10
                Return DetailResources.STR_ID_TYP10

            Case 11
                Return DetailResources.STR_ID_TYP11

            Case 12
                Return DetailResources.STR_ID_TYP12

            Case 13
                Return DetailResources.STR_ID_TYP13

            Case 14
                Return DetailResources.STR_ID_TYP14

            Case 15
                Return DetailResources.STR_ID_TYP15

            Case 16
                Return DetailResources.STR_ID_TYP16

            Case 17
                Return DetailResources.STR_ID_TYP17

            Case 18
                Return DetailResources.STR_ID_TYP18

            Case 19
                Return DetailResources.STR_ID_TYP19

            Case 20
                Return DetailResources.STR_ID_TYP20

            Case Else
                Return DetailResources.STR_NO_ID_TYPE

        End Select

    End Function

    ''' <summary>
    ''' Converts it back.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>If you try to use this, the Converter will throw an
    ''' <see cref="T:System.NotSupportedException"></see></remarks>
    Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object,
                                culture As System.Globalization.CultureInfo) As Object Implements _
                                                                                      System.Windows.Data.
                                                                                      IValueConverter.ConvertBack

        Throw New NotSupportedException

    End Function

End Class
''' <summary>
''' IC Tyoe to Color Converter.
''' </summary>
''' <remarks></remarks>
Public Class ICtypeToColorConverter
    Implements System.Windows.Data.IValueConverter

    ''' <summary>
    ''' Converts a Identification by it's Type.
    ''' </summary>
    ''' <param name="value">The value that is produced by the binding source.</param>
    ''' <param name="targetType">string :The type of the binding target property.</param>
    ''' <param name="parameter">The converter parameter to use.</param>
    ''' <param name="culture">The culture to use in the converter.</param>
    ''' <returns>
    '''  Returns the brush of the identification type.
    ''' </returns>
    ''' <remarks></remarks>
    Public Function Convert(value As Object, targetType As System.Type, parameter As Object, culture As _
                            System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert

        If value IsNot Nothing Then

            Select Case value

                Case 1

                    Return Brushes.Violet

                Case 2

                    Return Brushes.PeachPuff

                Case 3

                    Return Brushes.CornflowerBlue

                Case 4

                    Return Brushes.BlueViolet

                Case 5

                    Return Brushes.Azure

                Case 6

                    Return Brushes.DarkSalmon

                Case 7

                    Return Brushes.Khaki

                Case 8

                    Return Brushes.Moccasin

                Case 9

                    Return Brushes.Aqua

                Case 10

                    Return Brushes.White

                Case 11

                    Return Brushes.DarkSlateBlue

                Case 12

                    Return Brushes.Violet

                Case 13

                    Return Brushes.Violet

                Case 14

                    Return Brushes.Violet

                Case 15

                    Return Brushes.Violet

                Case 16

                    Return Brushes.Lavender

                Case 17

                    Return Brushes.CornflowerBlue

                Case 18

                    Return Brushes.Violet

                Case 19

                    Return Brushes.BlueViolet

                Case 20

                    Return Brushes.PowderBlue

            End Select

        End If

        Return Brushes.Violet
    End Function

    ''' <summary>
    ''' Converts it back.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>If you try to use this, the Converter will throw an
    ''' <see cref="T:System.NotSupportedException"></see></remarks>
    Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object, culture As _
                                System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Throw New NotSupportedException
    End Function

End Class
''' <summary>
''' IC Tyoe to Identifier Converter.
''' </summary>
''' <remarks></remarks>
Public Class ICTypeToIdentifierConverter
    Implements System.Windows.Data.IValueConverter

    ''' <summary>
    ''' Converts a Identification by it's Type.
    ''' </summary>
    ''' <param name="value">The value that is produced by the binding source.</param>
    ''' <param name="targetType">string :The type of the binding target property.</param>
    ''' <param name="parameter">The converter parameter to use.</param>
    ''' <param name="culture">The culture to use in the converter.</param>
    ''' <returns>
    '''  Returns the identifier of the identification type.
    ''' </returns>
    ''' <remarks></remarks>
    Public Function Convert(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        Select Case value

            Case 1
                Return DetailResources.STR_ID_IDENTIFIER1

            Case 2
                Return DetailResources.STR_ID_IDENTIFIER2

            Case 3
                Return DetailResources.STR_ID_IDENTIFIER3

            Case 4
                Return DetailResources.STR_ID_IDENTIFIER4

            Case 5
                Return DetailResources.STR_ID_IDENTIFIER5

            Case 6
                Return DetailResources.STR_ID_IDENTIFIER6

            Case 7
                Return DetailResources.STR_ID_IDENTIFIER7

            Case 8
                Return DetailResources.STR_ID_IDENTIFIER8

            Case 9
                Return DetailResources.STR_ID_IDENTIFIER9

            Case 10
                Return DetailResources.STR_ID_IDENTIFIER10

            Case 11
                Return DetailResources.STR_ID_IDENTIFIER11

            Case 12
                Return DetailResources.STR_ID_IDENTIFIER12

            Case 13
                Return DetailResources.STR_ID_IDENTIFIER13

            Case 14
                Return DetailResources.STR_ID_IDENTIFIER14

            Case 15
                Return DetailResources.STR_ID_IDENTIFIER15

            Case 16
                Return DetailResources.STR_ID_IDENTIFIER16

            Case 17
                Return DetailResources.STR_ID_IDENTIFIER17

            Case 18
                Return DetailResources.STR_ID_IDENTIFIER18

            Case 19
                Return DetailResources.STR_ID_IDENTIFIER19

            Case 20
                Return DetailResources.STR_ID_IDENTIFIER20

            Case Else
                Return DetailResources.STR_ID_NONE

        End Select
    End Function

    ''' <summary>
    ''' Converts it back.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>If you try to use this, the Converter will throw an
    ''' <see cref="T:System.NotSupportedException"></see></remarks>
    Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Throw New NotSupportedException
    End Function

End Class
''' <summary>
''' Id Opacity Converter.
''' </summary>
''' <remarks></remarks>
Public Class IC_IdtoOpacityConverter
    Implements System.Windows.Data.IValueConverter

    ''' <summary>
    ''' Converts a Identification by it's Type.
    ''' </summary>
    ''' <param name="value">The value that is produced by the binding source.</param>
    ''' <param name="targetType">string :The type of the binding target property.</param>
    ''' <param name="parameter">The converter parameter to use.</param>
    ''' <param name="culture">The culture to use in the converter.</param>
    ''' <returns>
    '''  Returns the opacity value.
    ''' </returns>
    ''' <remarks></remarks>
    Public Function Convert(value As Object, targetType As System.Type, parameter As Object,
                            culture As System.Globalization.CultureInfo) As Object Implements _
                                                                                     System.Windows.Data.
                                                                                     IValueConverter.Convert
        If value <> Generals.messageCounter Then

            Return 0.5

        End If


        Return 1

    End Function

    ''' <summary>
    ''' Converts it back.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>If you try to use this, the Converter will throw an
    ''' <see cref="T:System.NotSupportedException"></see></remarks>
    Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object,
                                culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack

        Throw New NotSupportedException
    End Function


End Class
''' <summary>
''' Id Quantity Converter.
''' </summary>
''' <remarks></remarks>
Public Class IdQuantityConverter
    Implements System.Windows.Data.IValueConverter

    ''' <summary>
    ''' Converts Id quantity size.
    ''' </summary>
    ''' <param name="value">The value that is produced by the binding source.</param>
    ''' <param name="targetType">string :The type of the binding target property.</param>
    ''' <param name="parameter">The converter parameter to use.</param>
    ''' <param name="culture">The culture to use in the converter.</param>
    ''' <returns>
    '''  Always returns 1.
    ''' </returns>
    ''' <remarks></remarks>
    Public Function Convert(value As Object, targetType As System.Type, parameter As Object,
                            culture As System.Globalization.CultureInfo) As Object Implements _
                                                                                     System.Windows.Data.
                                                                                     IValueConverter.Convert

        Return 1
    End Function

    ''' <summary>
    ''' Converts id back.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>If you try to use this, the Converter will throw an
    ''' <see cref="T:System.NotSupportedException"></see></remarks>
    Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object,
                                culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Throw New NotSupportedException
    End Function

End Class
''' <summary>
''' Infection To Color Converter.
''' </summary>
''' <remarks></remarks>
Public Class InfectionToColorConverter
    Implements System.Windows.Data.IValueConverter

    ''' <summary>
    ''' He will return the brush with which to paint the tooth.
    ''' </summary>
    ''' <param name="value">The value that is produced by the binding source.</param>
    ''' <param name="targetType">string :The type of the binding target property.</param>
    ''' <param name="parameter">The converter parameter to use.</param>
    ''' <param name="culture">The culture to use in the converter.</param>
    ''' <returns>
    '''  Returns the brush of the infection.
    ''' </returns>
    ''' <remarks></remarks>
    Public Function Convert(value As Object, targetType As System.Type, parameter As Object,
                            culture As System.Globalization.CultureInfo) As Object Implements _
                                                                                     System.Windows.Data.
                                                                                     IValueConverter.Convert

        If value IsNot Nothing Then

            Dim infectedValue As Integer = CInt(value)

            If infectedValue > 0 Then

                Dim infection = (From infecedColor In DataCollections.InfectedItemsView
                                 Where infecedColor.Value = infectedValue
                                 Select infecedColor.Description).FirstOrDefault

                If infection IsNot Nothing Then

                    If infection <> "" Then
                        Dim infectionbrush = DirectCast(New BrushConverter().ConvertFromString(infection), SolidColorBrush)
                        infectionbrush.Opacity = 0.6
                        Return infectionbrush

                    End If

                    Dim infectionbrush2 = DirectCast(New BrushConverter().ConvertFromString(
                            ConfigurationsResources.STR_FF86C3F3), SolidColorBrush)
                    infectionbrush2.Opacity = 0.6
                    Return infectionbrush2


                End If

                Return DirectCast(New BrushConverter().ConvertFromString(ConfigurationsResources.STR_FF86C3F3), SolidColorBrush)
            End If
        End If


        Return DirectCast(New BrushConverter().ConvertFromString(ConfigurationsResources.STR_FF86C3F3), SolidColorBrush)

    End Function


    ''' <summary>
    ''' Converts it back.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>If you try to use this, the Converter will throw an
    ''' <see cref="T:System.NotSupportedException"></see></remarks>
    Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object,
                                culture As System.Globalization.CultureInfo) As Object Implements _
                                                                                     System.Windows.Data.
                                                                                     IValueConverter.ConvertBack
        Throw New NotSupportedException
    End Function

End Class
''' <summary>
''' Infection To Choose Effect Converter.
''' </summary>
''' <remarks></remarks>
Public Class InfecToEffect
    Implements System.Windows.Data.IValueConverter

    ''' <summary>
    ''' Will return the Effect with which to borders the tooth.
    ''' </summary>
    ''' <param name="value">The value that is produced by the binding source.</param>
    ''' <param name="targetType">string :The type of the binding target property.</param>
    ''' <param name="parameter">The converter parameter to use.</param>
    ''' <param name="culture">The culture to use in the converter.</param>
    ''' <returns>
    '''  Returns a drop shadow effect in the infection's color, Nothing or a default drop shadow effect.
    ''' </returns>
    ''' <remarks></remarks>
    Public Function Convert(value As Object, targetType As System.Type, parameter As Object,
                            culture As System.Globalization.CultureInfo) As Object Implements _
                                                                                     System.Windows.Data.
                                                                                     IValueConverter.Convert
        If value IsNot Nothing Then

            Dim dropEffect As DropShadowEffect = New DropShadowEffect()

            Dim infectedValue As Integer = CInt(value)

            Dim infection = (From infecedColor In DataCollections.InfectedItemsView
                             Where infecedColor.Value = infectedValue
                             Select infecedColor.Description).FirstOrDefault

            If infection IsNot Nothing Then

                If infection <> "" Then

                    Dim infectionBrush = DirectCast(New BrushConverter().ConvertFromString(infection), SolidColorBrush)

                    dropEffect.BlurRadius = 20

                    With dropEffect
                        .Color = infectionBrush.Color
                        .Direction = 0
                        .Opacity = 0.8
                    End With

                    Return dropEffect
                End If

            End If

            If infection Is Nothing Then

                Return Nothing

            End If

        End If


        Return New DropShadowEffect With {.Color = DirectCast(New BrushConverter().ConvertFromString(ConfigurationsResources.STR_FF8DE56D), SolidColorBrush).Color}

    End Function

    ''' <summary>
    ''' Converts it back.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>If you try to use this, the Converter will throw an
    ''' <see cref="T:System.NotSupportedException"></see></remarks>
    Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object,
                                culture As System.Globalization.CultureInfo) As Object Implements _
                                                                                     System.Windows.Data.
                                                                                     IValueConverter.ConvertBack
        Throw New NotSupportedException
    End Function

End Class
''' <summary>
''' Is More Than Converter.
''' </summary>
''' <remarks></remarks>
Public Class IsMoreThanConverter
    Implements System.Windows.Data.IValueConverter

    ''' <summary>
    ''' It returns a true or False value .
    ''' </summary>
    ''' <param name="value">The value that is produced by the binding source.</param>
    ''' <param name="targetType">string :The type of the binding target property.</param>
    ''' <param name="parameter">The converter parameter to use.</param>
    ''' <param name="culture">The culture to use in the converter.</param>
    ''' <returns>It returns a true or False value .</returns>
    ''' <remarks></remarks>
    Public Function Convert(value As Object, targetType As System.Type, parameter As Object,
                            culture As System.Globalization.CultureInfo) As Object Implements _
                                                                                     System.Windows.Data.
                                                                                     IValueConverter.Convert

        If value IsNot Nothing Then
            If value > parameter Then

                Return True
            End If
        End If

        Return False

    End Function

    ''' <summary>
    ''' Converts it back.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>If you try to use this, the Converter will throw an
    ''' <see cref="T:System.NotSupportedException"></see></remarks>
    Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object,
                                culture As System.Globalization.CultureInfo) As Object Implements _
                                                                                     System.Windows.Data.
                                                                                     IValueConverter.ConvertBack
        Throw New NotSupportedException
    End Function

End Class
''' <summary>
''' Is Not ForThis Clinic
''' </summary>
''' <remarks></remarks>
Public Class IsNotForThisClinic
    Implements System.Windows.Data.IValueConverter

    ''' <summary>
    ''' It returns a true or False value .
    ''' </summary>
    ''' <param name="value">The value that is produced by the binding source.</param>
    ''' <param name="targetType">string :The type of the binding target property.</param>
    ''' <param name="parameter">The converter parameter to use.</param>
    ''' <param name="culture">The culture to use in the converter.</param>
    ''' <returns>It returns a true or False value .</returns>
    ''' <remarks></remarks>
    Public Function Convert(value As Object, targetType As System.Type, parameter As Object,
                            culture As System.Globalization.CultureInfo) As Object Implements _
                                                                                     System.Windows.Data.
                                                                                     IValueConverter.Convert

        If value IsNot Nothing Then

            If CInt(value) = General.GetClinicType Then

                Return False
            End If

        End If

        Return True

    End Function


    ''' <summary>
    ''' Converts it back.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>If you try to use this, the Converter will throw an
    ''' <see cref="T:System.NotSupportedException"></see></remarks>
    Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object,
                                culture As System.Globalization.CultureInfo) As Object Implements _
                                                                                     System.Windows.Data.
                                                                                     IValueConverter.ConvertBack
        Throw New NotSupportedException
    End Function

End Class
''' <summary>
''' Itreatment To Color Converter.
''' </summary>
''' <remarks></remarks>
Public Class ItreatmentToColorConverter
    Implements System.Windows.Data.IValueConverter

    ''' <summary>
    ''' He will return the brush with which to paint the treatment.
    ''' </summary>
    ''' <param name="value">The value that is produced by the binding source.</param>
    ''' <param name="targetType">string :The type of the binding target property.</param>
    ''' <param name="parameter">The converter parameter to use.</param>
    ''' <param name="culture">The culture to use in the converter.</param>
    ''' <returns>
    '''  Returns the brush of the treatment.
    ''' </returns>
    ''' <remarks></remarks>
    Public Function Convert(value As Object, targetType As System.Type, parameter As Object,
                            culture As System.Globalization.CultureInfo) As Object Implements _
                                                                                     System.Windows.Data.
                                                                                     IValueConverter.Convert

        If value IsNot Nothing Then

            Dim treatmentValue As Integer = CInt(value)

            ' if value equals -1, will return a transparent color:When is a Temporary Extraction.
            If treatmentValue = -1 Then

                Return Brushes.Transparent
            End If

            If treatmentValue > 0 Then

                Dim treatment = (From treatColor In DataCollections.TreatmentNameView
                                 Where treatColor.Value = treatmentValue
                                 Select treatColor.Description).FirstOrDefault

                If treatment IsNot Nothing Then

                    If treatment <> "" Then
                        Dim treatmentBrush = DirectCast(New BrushConverter().ConvertFromString(treatment), SolidColorBrush)
                        treatmentBrush.Opacity = 0.6
                        Return treatmentBrush

                    End If

                    Dim treatmentBrush2 = DirectCast(New BrushConverter().ConvertFromString(
                            ConfigurationsResources.STR_TIMEOUTCOLOR), SolidColorBrush)
                    treatmentBrush2.Opacity = 0.6
                    Return treatmentBrush2


                End If

                Return DirectCast(New BrushConverter().ConvertFromString(ConfigurationsResources.STR_TIMEOUTCOLOR), SolidColorBrush)
            End If
        End If

        Return DirectCast(New BrushConverter().ConvertFromString(ConfigurationsResources.STR_FFF5521C), SolidColorBrush)

    End Function

    ''' <summary>
    ''' Converts it back.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>If you try to use this, the Converter will throw an
    ''' <see cref="T:System.NotSupportedException"></see></remarks>
    Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object,
                                culture As System.Globalization.CultureInfo) As Object Implements _
                                                                                     System.Windows.Data.
                                                                                     IValueConverter.ConvertBack
        Throw New NotSupportedException
    End Function

End Class
''' <summary>
''' Converts Names to ListBox Names.
''' </summary>
''' <remarks></remarks>
Public Class CLX_Converter
    Implements System.Windows.Data.IValueConverter

    ''' <summary>
    ''' Converts Title to ListBox Title.
    ''' </summary>
    ''' <param name="value">The value that is produced by the binding source.</param>
    ''' <param name="targetType">string :The type of the binding target property.</param>
    ''' <param name="parameter">The converter parameter to use.</param>
    ''' <param name="culture">The culture to use in the converter.</param>
    ''' <returns>Title to show in ListBox</returns>
    ''' <remarks></remarks>
    Public Function Convert(value As Object, targetType As System.Type, parameter As Object,
                            culture As System.Globalization.CultureInfo) As Object Implements _
                                                                                     System.Windows.Data.
                                                                                     IValueConverter.Convert
        If value IsNot Nothing Then

            Dim ldocs As New List(Of People)

            For Each item In CStr(value).Split(","c)

                If IsNumeric(item) Then

                    ldocs.Add(
                        (From doc In DataCollections.docs
                         Where doc.PE_FirstName = CInt(item)
                         Select doc).FirstOrDefault)

                End If

            Next

            Return ldocs.Distinct.AsEnumerable
        End If

        Return value

    End Function

    ''' <summary>
    ''' Converts it back.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>If you try to use this, the Converter will throw an
    ''' <see cref="T:System.NotSupportedException"></see></remarks>
    Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object,
                                culture As System.Globalization.CultureInfo) As Object Implements _
                                                                                     System.Windows.Data.
                                                                                     IValueConverter.ConvertBack
        Throw New NotSupportedException
    End Function

End Class
''' <summary>
''' Detail Content Data Object.
''' </summary>
''' <remarks></remarks>
Public Class Detail_Content_Data_Object
    Implements INotifyPropertyChanged

    ''' <summary>
    ''' Property Changed Notifying.
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub NotifyPropertyChanged(ByVal e As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(e))
    End Sub

#Region "Fields"

    Private _MyDataProperty As String

    Public Property MyDataProperty As String
        Get
            Return _MyDataProperty
        End Get
        Set(value As String)
            _MyDataProperty = value

            NotifyPropertyChanged(ConfigurationsResources.STR_MyDataProperty)
        End Set
    End Property

#End Region

#Region "Constructors"

    Public Sub New()
    End Sub

    Public Sub New(ByVal content As String)
        Me.MyDataProperty = content
    End Sub

#End Region

    ''' <summary>
    ''' Member of INotifyPropertyChanged.
    ''' </summary>
    ''' <remarks></remarks>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

End Class
''' <summary>
''' My Visibility Converter .
''' </summary>
''' <remarks></remarks>
Public Class MyVisibilityConverter
    Implements System.Windows.Data.IValueConverter

    ''' <summary>
    ''' Controls the visibility of elements.
    ''' </summary>
    ''' <param name="value">The value that is produced by the binding source.</param>
    ''' <param name="targetType">string :The type of the binding target property.</param>
    ''' <param name="parameter">The converter parameter to use.</param>
    ''' <param name="culture">The culture to use in the converter.</param>
    ''' <returns>
    '''  Returns a System.Windows.Visibility enumeration value.
    ''' </returns>
    ''' <remarks></remarks>
    Public Function Convert(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert

        If value IsNot Nothing Then

            If value.Equals(parameter) Then

                Return Visibility.Visible
            End If
        End If

        Return Visibility.Collapsed

    End Function

    ''' <summary>
    ''' Converts it back.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>If you try to use this, the Converter will throw an
    ''' <see cref="T:System.NotSupportedException"></see></remarks>
    Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack

        Throw New NotSupportedException

    End Function

End Class
''' <summary>
''' Notpx Or Not Pedic Converter.
''' </summary>
''' <remarks></remarks>
Public Class Notpx_Or_NotPedicConverter
    Implements System.Windows.Data.IValueConverter

    ''' <summary>
    ''' Controls the visibility of elements.
    ''' </summary>
    ''' <param name="value">The value that is produced by the binding source.</param>
    ''' <param name="targetType">string :The type of the binding target property.</param>
    ''' <param name="parameter">The converter parameter to use.</param>
    ''' <param name="culture">The culture to use in the converter.</param>
    ''' <returns>
    '''  Returns a System.Windows.Visibility enumeration value.
    ''' </returns>
    ''' <remarks></remarks>
    Public Function Convert(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert

        If value IsNot Nothing Then

            If value = 1 Then

                If General.GetClinicType = 1 Then

                    Return Visibility.Collapsed

                Else

                    Return Visibility.Visible

                End If

            Else

                Return Visibility.Collapsed

            End If

        Else

            Return Visibility.Collapsed

        End If

    End Function

    ''' <summary>
    ''' Converts it back.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>If you try to use this, the Converter will throw an
    ''' <see cref="T:System.NotSupportedException"></see></remarks>
    Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Throw New NotSupportedException
    End Function

End Class
''' <summary>
''' Notpx Or Not Dentex Converter.
''' </summary>
''' <remarks></remarks>
Public Class Notpx_Or_NotDentexConverter
    Implements System.Windows.Data.IValueConverter

    ''' <summary>
    ''' Controls the visibility of elements.
    ''' </summary>
    ''' <param name="value">The value that is produced by the binding source.</param>
    ''' <param name="targetType">string :The type of the binding target property.</param>
    ''' <param name="parameter">The converter parameter to use.</param>
    ''' <param name="culture">The culture to use in the converter.</param>
    ''' <returns>
    '''  Returns a System.Windows.Visibility enumeration value.
    ''' </returns>
    ''' <remarks></remarks>
    Public Function Convert(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert

        If value IsNot Nothing Then

            If value = 1 Then

                If General.GetClinicType = 1 Then

                    Return Visibility.Visible

                Else

                    Return Visibility.Collapsed

                End If

            Else

                Return Visibility.Collapsed

            End If

        Else

            Return Visibility.Collapsed

        End If

    End Function

    ''' <summary>
    ''' Converts it back.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks>If you try to use this, the Converter will throw an
    ''' <see cref="T:System.NotSupportedException"></see></remarks>
    Public Function ConvertBack(value As Object, targetType As System.Type, parameter As Object, culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Throw New NotSupportedException
    End Function

End Class
