Imports System.Net
Imports System.Text
Imports System.Xml

''' <summary>
''' Turns the comma-separated tags text into the post HTML.
''' </summary>
Public Class CreateTags
    ''' <summary>
    ''' One My.Settings.HtmlTemplate line for each site in use in Plugins\TagTemplates.xml, in file
    ''' order, with one link per tag; and a hidden marker with the text that TagsEditor.FindTags
    ''' reads back.
    ''' </summary>
    Public Function CreateTags(ByVal text As String) As String
        Dim xml As New XmlDocument
        xml.Load(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Plugins\TagTemplates.xml"))
        Dim html As New StringBuilder("<!--StartInsertedTags: " & text & ":EndInsertedTags-->")
        For Each site As XmlNode In xml.SelectNodes("//site[inUse='true']")
            Dim links As New List(Of String)
            For Each tag As String In text.Split(","c)
                If tag.Trim <> String.Empty Then
                    Dim url As String = site("tagFormat").InnerText.Replace("{tag}", Uri.EscapeDataString(tag.Trim))
                    links.Add("<a href=""" & WebUtility.HtmlEncode(url) & """ rel=""tag"">" & WebUtility.HtmlEncode(tag.Trim) & "</a>")
                End If
            Next
            html.Append("<p>" & My.Settings.HtmlTemplate.Replace("{SiteName}", site.Attributes("name").Value).Replace("{link}", String.Join(", ", links)) & "</p>")
        Next
        Return html.ToString
    End Function
End Class
