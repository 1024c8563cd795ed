' Plain data classes for chat messages and the cards they carry. An ActivityRoot holds a batch of
' activities, and each Activity links its conversation, sender, attachments and suggested actions.
' Attachment content and card action values are typed as Object, so any payload, such as a
' HeroCard or an AdaptiveCard instance, can be placed there.
Imports System
Imports System.Windows.Ink
Imports System.Collections
Imports System.Windows.Controls
Imports System.Windows.Markup


Imports System.Linq
Imports System.Windows
Imports System.Diagnostics
Imports System.Data.SqlClient
Imports System.Windows.Xps.Packaging

Imports Telerik.Windows
Imports Telerik.Windows.Data

Imports Telerik.Windows.Controls
Imports Telerik.Windows.Controls.Chart
Imports Telerik.Windows.Controls.GridView





Imports System.Runtime.CompilerServices
Imports System.Drawing.Printing
Imports Telerik.Windows.Controls.Navigation
Imports Telerik.Windows.Controls.Charting
Imports Newtonsoft.Json
Imports System.Data.Entity
Imports System.Management

Public Class Activity

    Public Property Id As String
    Public Property Type As String
    Public Property AttachmentLayout As String
    Public Property Conversation As ConversationAccount
    Public Property Timestamp As Date
    Public Property From As Sender
    Public Property Text As String

    ''' <summary>
    ''' ChannelData is typed as Object, so these classes do not fix its structure.
    ''' </summary>
    Public Property ChannelData As Object

    Public Property Attachments As Attachment()
    Public Property SuggestedActions As SuggestedActions

End Class
''' <summary>
''' Watermark is kept next to the activity list as an opaque string, and nothing in these classes
''' reads or compares it.
''' </summary>
Public Class ActivityRoot
    Public Property Activities As List(Of Activity)
    Public Property Watermark As String
End Class
Public Class AdaptiveCard

    Public Property Body As List(Of AdaptiveElement)

    ''' <summary>
    ''' Maps TType to the lowercase JSON key "type". Without this attribute, Newtonsoft.Json would
    ''' use the property name TType instead.
    ''' </summary>
    <Newtonsoft.Json.JsonProperty("type")>
    Public Property TType As String

End Class
Public Class Attachment
    Public Property ContentUrl As String
    Public Property ContentType As String
    Public Property Content As Object

End Class

Public Class CardAction
    Public Property Type As String
    Public Property Title As String
    Public Property Image As String
    Public Property Value As Object
End Class
Public Class CardImage
    Public Property Url As String
    Public Property Alt As String
    Public Property Tap As CardAction
End Class
Public Class Conversation

    Public Property ConversationId As String
    Public Property Token As String
    Public Property StreamUrl As String

End Class
Public Class ConversationAccount
    Public Property Id As String
End Class
Public Class HeroCard
    Public Property Title As String
    Public Property Subtitle As String
    Public Property Text As String
    ''' <summary>
    ''' Images and Buttons are declared as IList rather than List, so any list implementation can be
    ''' assigned to them.
    ''' </summary>
    Public Property Images As IList(Of CardImage)
    Public Property Buttons As IList(Of CardAction)
    Public Property Tap As CardAction
End Class

Public Class Sender
    Public Property Id As String

    Public Property Name As String
End Class

Public Class SuggestedActions
    Public Property Actions As List(Of CardAction)
End Class
