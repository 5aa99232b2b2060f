''' <summary>
''' Writes the default Plugins\TagTemplates.xml under the application folder: one site element per
''' tag site, each with its tag URL ({tag} marks where the tag goes) and whether it is in use.
''' </summary>
Public Class CreateXmlFile
    Public Sub CreateXMLFile()
        Dim pluginsDir As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Plugins")
        Dim templates As XElement = _
            <tagTemplates>
                <site name="Technorati">
                    <tagFormat>http://technorati.com/tag/{tag}</tagFormat>
                    <inUse>true</inUse>
                </site>
                <site name="del.icio.us">
                    <tagFormat>http://del.icio.us/tag/{tag}</tagFormat>
                    <inUse>true</inUse>
                </site>
                <site name="IceRocket">
                    <tagFormat>http://www.icerocket.com/search?tab=blog&amp;q={tag}</tagFormat>
                    <inUse>false</inUse>
                </site>
                <site name="Flickr">
                    <tagFormat>http://www.flickr.com/photos/tags/{tag}</tagFormat>
                    <inUse>false</inUse>
                </site>
            </tagTemplates>
        My.Computer.FileSystem.CreateDirectory(pluginsDir)
        templates.Save(pluginsDir & "\TagTemplates.xml")
    End Sub
End Class
