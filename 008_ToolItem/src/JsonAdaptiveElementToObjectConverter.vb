' Reads JSON declared as AdaptiveElement by loading the object, checking its "type" string, and
' deserializing it as AdaptiveTextBlock, AdaptiveImage or, for any other value, AdaptiveColumnSet;
' writing always throws.
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Class JsonAdaptiveElementToObjectConverter
    Inherits JsonConverter

    Public Overrides Function CanConvert(objectType As Type) As Boolean
        ' The exact type match keeps the ToObject calls below from coming back into this
        ' converter.
        Return objectType Is GetType(AdaptiveElement)
    End Function

    Public Overrides Function ReadJson(reader As JsonReader, objectType As Type, existingValue As Object, serializer As JsonSerializer) As Object
        ' Loads the whole object first so its type can be inspected before a target class is
        ' chosen.
        Dim obj As JObject = CType(JToken.ReadFrom(reader), JObject)
        If Extensions.Value(Of String)(obj("type")) = "TextBlock" Then
            Return obj.ToObject(Of AdaptiveTextBlock)(serializer)
        ElseIf Extensions.Value(Of String)(obj("type")) = "Image" Then
            Return obj.ToObject(Of AdaptiveImage)(serializer)
        Else
            Return obj.ToObject(Of AdaptiveColumnSet)(serializer)
        End If
    End Function

    Public Overrides Sub WriteJson(writer As JsonWriter, value As Object, serializer As JsonSerializer)
        Throw New InvalidOperationException()
    End Sub

End Class
