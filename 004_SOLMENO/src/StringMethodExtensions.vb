Option Strict On
Option Explicit On
Option Infer On

Imports System.Text

''' <summary>
''' Extends the <see cref="String"/> class.
''' </summary>
Public NotInheritable Class StringMethodExtensions

    ''' <summary>
    ''' The text is cut at every "[[" marker. The marker itself is dropped, and each piece becomes
    ''' its own paragraph.
    ''' </summary>
    Private Shared ReadOnly TagOpeningString As String = "[["
    ''' <summary>
    ''' String.Format fills the single placeholder. Only {0} is used, so the url
    ''' fills both the href and the link text.
    ''' </summary>
    Private Shared ReadOnly ExternalLinkFormat As String = "<a href=""{0}"">{0}</a>"
    Private Shared ReadOnly NofollowLinkFormat As String = "<a rel=""nofollow"" href=""{0}"">{0}</a>"

    Private Sub New()
        ' static class, do not create
    End Sub

    ''' <summary>
    ''' Returns a formatted html string from a simple string.
    ''' </summary>
    ''' <param name="s">String that has to be converted to the formatted html text.</param>
    ''' <returns>Formatted html string.</returns>
    Public Shared Function ToHtml(s As String) As String
        ' Defaults to links without rel="nofollow".
        Return ToHtml(s, False)
    End Function

    ''' <summary>
    ''' Returns a formatted html string from a simple string.
    ''' </summary>
    ''' <param name="s">String that has to be converted to the formatted html text.</param>
    ''' <returns>Formatted html string.</returns>
    Public Shared Function ToHtml(s As String, nofollow As Boolean) As String

        ' StringBuilder for better performance
        Dim sb As StringBuilder = New StringBuilder

        ' Replace any links/tags with the formatted string
        Dim pos = 0
        ' A Nothing input throws here, while an empty input returns "". For example, "a[[b" gives
        ' "<p>a</p><p>b</p>".
        While pos < s.Length

            ' Save current position
            Dim startPos = pos

            ' Find opening tag
            pos = s.IndexOf(TagOpeningString, startPos)

            If pos < 0 Then
                pos = s.Length
            End If

            ' Isolate and append the plain text
            Dim PlainText = s.Substring(startPos, pos - startPos).Trim
            ' Pieces that are blank after trimming produce no paragraph at all.
            If PlainText.Length > 0 Then
                ' Format Plaintext
                ToHtmlLinks(PlainText, sb, nofollow)
            End If

            ' When no marker is left, pos was set to the length, and this step pushes it past the
            ' end, which stops the loop.
            pos += TagOpeningString.Length
        End While

        Return sb.ToString

    End Function

    ''' <summary>
    ''' Converts a single piece of plaintext from a string (hyperlinks excluded) to html, and appends it to the given <paramref name="builder"/>.
    ''' </summary>
    ''' <param name="plainText">The string that holds the plaintext (no hyperlinks).</param>
    ''' <param name="builder">The builder the tag content has to be appended to.</param>
    ''' <param name="nofollow"></param>
    Private Shared Sub ToHtmlLinks(plainText As String, builder As StringBuilder, nofollow As Boolean)
        builder.Append("<p>")
        plainText = plainText.Trim()
        ' Only the full Environment.NewLine sequence becomes <br />. A lone line feed is left as
        ' it is.
        plainText = plainText.Replace(Environment.NewLine, "<br />")
        ToHtmlExternalLinks(plainText, builder, nofollow)
        builder.Append("</p>")
    End Sub

    ''' <summary>
    ''' Converts a string to html, detecting external links while doing so and appends it to the given <paramref name="builder"/>.
    ''' </summary>
    ''' <param name="s">The string that has to be converted to Html.</param>
    ''' <param name="builder">The builder the tag content has to be appended to.</param>
    Private Shared Sub ToHtmlExternalLinks(s As String, builder As StringBuilder, nofollow As Boolean)
        Const Separator = " http://"

        Dim pos = 0

        While pos < s.Length

            ' Save current position
            Dim startPos = pos

            ' Find separator
            pos = s.IndexOf(Separator, startPos)

            If pos < 0 Then
                pos = s.Length
            End If

            ' Isolate and append the plain text
            Dim segment = s.Substring(startPos, pos - startPos)
            builder.Append(segment)

            ' Append anchor
            If pos < s.Length Then

                ' Syntax: " http://" + url + {spaceOrEnd}

                ' Determine if URL is immediately followed by a space or it's the end of the string
                startPos = pos + 1
                pos = s.IndexOf(" ", startPos)
                If pos < 0 Then
                    pos = s.Length
                End If

                Dim truncatedUrl = s.Substring(startPos, pos - startPos)
                Dim url As String
                ' With a "|", the text before it becomes the shown part and the text from two
                ' characters after it becomes the url.
                Dim separatorIndex As Integer = truncatedUrl.IndexOf("|")

                If separatorIndex >= 0 Then
                    url = truncatedUrl.Substring(separatorIndex + 2)
                    truncatedUrl = truncatedUrl.Substring(0, separatorIndex)
                Else
                    url = truncatedUrl
                End If

                ' Build and append the link's HTML
                builder.Append(String.Format(If(nofollow, NofollowLinkFormat, ExternalLinkFormat), url, truncatedUrl))

            End If

        End While


    End Sub


End Class
