Imports System.Windows.Forms
Imports System.Xml

''' <summary>
''' Adds a site to Plugins\TagTemplates.xml.
''' </summary>
Public Class FormAddNewTemplate

    ''' <summary>
    ''' Appends the new site as the last child of the file's root element and saves the file over
    ''' itself, so CreateTags lists it after the sites already there. inUse is written as lowercase
    ''' "true" or "false", the exact text matched by CreateTags' //site[inUse='true'] query.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim xml As New XmlDocument
            xml.Load(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Plugins\TagTemplates.xml"))
            Dim site As XmlElement = xml.CreateElement("site")
            site.SetAttribute("name", txtName.Text.Trim)
            site.AppendChild(xml.CreateElement("tagFormat")).InnerText = txtTemplate.Text.Trim
            site.AppendChild(xml.CreateElement("inUse")).InnerText = If(chkInUse.Checked, "true", "false")
            xml.DocumentElement.AppendChild(site)
            xml.Save(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Plugins\TagTemplates.xml"))
            ' Reached only when both the load and the save succeed; on any exception the dialog
            ' result stays unset and the error is written to the log instead.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            Dim Log As New LogFile
            Log.WriteToLog(ex.Message & " " & If(ex.InnerException Is Nothing, String.Empty, ex.InnerException.ToString))
        End Try
    End Sub
End Class
