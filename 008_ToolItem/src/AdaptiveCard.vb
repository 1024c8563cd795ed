' Plain data classes for a card's element tree: containers hold element lists, column sets hold
' containers, and text blocks and images each add one field to the shared base element.
Imports System
Imports System.Collections.Generic

Public Class AdaptiveColumnSet
    Inherits AdaptiveElement
    Public Property Columns As List(Of AdaptiveContainer)
End Class

Public Class AdaptiveContainer
    Inherits AdaptiveElement
    Public Property Items As List(Of AdaptiveElement)
End Class

Public Class AdaptiveElement
    Public Property Separator As Boolean
    Public Property Speak As String
    Public Property Type As String

End Class

Public Class AdaptiveImage
    Inherits AdaptiveElement
    Public Property Url As Uri
End Class

Public Class AdaptiveTextBlock
    Inherits AdaptiveElement
    Public Property Text As String
End Class
