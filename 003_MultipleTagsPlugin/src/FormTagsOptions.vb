' Lets the user edit the site tag templates kept in Plugins\TagTemplates.xml under the application
' folder, and the HTML template kept in My.Settings. On load the form makes sure the file exists,
' reads it, and fills the combo box with each site's name attribute. Choosing a site reads the
' file again and shows that site's tagFormat text and inUse flag. Save and delete each open their
' own fresh copy of the file, change the matching site element and write it back, so between calls
' the file on disk, not the xmlText field, holds the current state. Each handler catches its
' exceptions and passes them to LogFile.
Imports System.Windows.Forms
Imports System.Xml.XPath
Imports System.Xml

Public Class FormTagsOptions
    ''' <summary>
    ''' The last copy of the template file read by LoadXML, used only for reading by LoadSites and
    ''' LoadTemplate; saves and deletes never write through it.
    ''' </summary>
    Dim xmlText As XmlDocument

    Private Sub FormTagsOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The path is built from the application folder, whatever the host's working directory.
            ' A default file is created first so LoadXML has something to read.
            If Not My.Computer.FileSystem.FileExists(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Plugins\TagTemplates.xml")) Then
                Dim xmlFile As New CreateXmlFile
                xmlFile.CreateXMLFile()
            End If
            LoadXML()
            LoadSites()
            ' The HTML template comes from settings and does not depend on which site is selected.
            txtHTMLTemplate.Text = My.Settings.HtmlTemplate.ToString
        Catch ex As Exception
            Dim Log As New LogFile
            Log.WriteToLog(ex.Message & " " & If(ex.InnerException Is Nothing, String.Empty, ex.InnerException.ToString))
        End Try
    End Sub

    ''' <summary>
    ''' A new document is made on each call, so sites written by other handlers or by the add dialog
    ''' show up. If Load throws, xmlText is still the new empty document, so later queries find no
    ''' sites instead of failing.
    ''' </summary>
    Private Sub LoadXML()
        Try
            xmlText = New XmlDocument
            xmlText.Load(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Plugins\TagTemplates.xml"))
        Catch ex As Exception
            Dim Log As New LogFile
            Log.WriteToLog(ex.Message & " " & If(ex.InnerException Is Nothing, String.Empty, ex.InnerException.ToString))
        End Try
    End Sub

    Private Sub LoadSites()
        Try
            LoadXML()
            Dim navigator As XPathNavigator
            cmbTemplates.Items.Clear()
            navigator = xmlText.CreateNavigator
            Dim ni As XPathNodeIterator
            ' "//site" matches site elements at any depth, in document order, so each combo index
            ' follows the order of the file.
            ni = navigator.Select("//site")
            While ni.MoveNext
                ' A site with no name attribute shows up as an empty entry.
                cmbTemplates.Items.Add(ni.Current.GetAttribute("name", String.Empty))
            End While
            ' Items.Clear reset the index to -1, so this always raises SelectedIndexChanged and
            ' loads the first site. With no site left, the fields are cleared.
            If cmbTemplates.Items.Count > 0 Then
                cmbTemplates.SelectedIndex = 0
            Else
                cmbTemplates.Text = String.Empty
                txtTemplate.Text = String.Empty
                chkInUse.Checked = False
            End If
        Catch ex As Exception
            Dim Log As New LogFile
            Log.WriteToLog(ex.Message & " " & If(ex.InnerException Is Nothing, String.Empty, ex.InnerException.ToString))
        End Try
    End Sub

    Private Sub LoadTemplate()
        Try
            LoadXML()
            Dim navigator As XPathNavigator
            navigator = xmlText.CreateNavigator
            Dim expression As XPathExpression
            ' Example: for the name O'Brien, XPathLiteral gives "O'Brien" in double quotes, so the
            ' query becomes //site[@name="O'Brien"]/tagFormat. If several sites share a name, the
            ' loop leaves the text of the last match.
            expression = navigator.Compile(String.Format("//site[@name={0}]/tagFormat", XPathLiteral(cmbTemplates.Text)))
            Dim ni As XPathNodeIterator = navigator.Select(expression)
            ' With no match, the box keeps the previous site's text.
            While ni.MoveNext
                txtTemplate.Text = ni.Current.Value
            End While
            expression = navigator.Compile(String.Format("//site[@name={0}]/inUse", XPathLiteral(cmbTemplates.Text)))
            ni = navigator.Select(expression)
            While ni.MoveNext
                ' Only the exact lowercase "true" ticks the box, so "True" or "1" leaves it
                ' unticked.
                If ni.Current.Value = "true" Then
                    chkInUse.Checked = True
                Else
                    chkInUse.Checked = False
                End If
            End While
        Catch ex As Exception
            Dim Log As New LogFile
            Log.WriteToLog(ex.Message & " " & If(ex.InnerException Is Nothing, String.Empty, ex.InnerException.ToString))
        End Try
    End Sub

    ''' <summary>
    ''' The name as an XPath string literal, in the quotes that it doesn't hold.
    ''' </summary>
    Private Shared Function XPathLiteral(ByVal name As String) As String
        If Not name.Contains("'") Then Return "'" & name & "'"
        If Not name.Contains("""") Then Return """" & name & """"
        ' XPath 1.0 literals have no escape, so a name that holds both kinds of quote is split
        ' around each apostrophe. Example: a'b"c becomes concat('a',"'",'b"c').
        Return "concat('" & name.Replace("'", "',""'"",'") & "')"
    End Function

    ''' <summary>
    ''' This also runs when LoadSites selects index 0 and when AddNewTemplate selects the last
    ''' entry.
    ''' </summary>
    Private Sub cmbTemplates_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbTemplates.SelectedIndexChanged
        Try
            LoadTemplate()
        Catch ex As Exception
            Dim Log As New LogFile
            Log.WriteToLog(ex.Message & " " & If(ex.InnerException Is Nothing, String.Empty, ex.InnerException.ToString))
        End Try
    End Sub

    Private Sub btnAddNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddNew.Click
        Try
            AddNewTemplate()
        Catch ex As Exception
            Dim Log As New LogFile
            Log.WriteToLog(ex.Message & " " & If(ex.InnerException Is Nothing, String.Empty, ex.InnerException.ToString))
        End Try
    End Sub

    Private Sub AddNewTemplate()
        Try
            Dim fAddNew As New FormAddNewTemplate
            fAddNew.ShowDialog()
            ' After the add dialog returns OK, the list is reloaded and the last name in file
            ' order is selected. With no sites, Count - 1 is -1, which clears the selection.
            If fAddNew.DialogResult = Windows.Forms.DialogResult.OK Then
                LoadSites()
                cmbTemplates.SelectedIndex = cmbTemplates.Items.Count - 1
            End If
        Catch ex As Exception
            Dim Log As New LogFile
            Log.WriteToLog(ex.Message & " " & If(ex.InnerException Is Nothing, String.Empty, ex.InnerException.ToString))
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' The value is trimmed before it is stored. Setting DialogResult closes the modal
            ' form.
            My.Settings.HtmlTemplate = txtHTMLTemplate.Text.Trim
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            Dim Log As New LogFile
            Log.WriteToLog(ex.Message & " " & If(ex.InnerException Is Nothing, String.Empty, ex.InnerException.ToString))
        End Try
    End Sub

    Private Sub btnDeleteThis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteThis.Click
        Try

            Dim xml As XmlDocument
            xml = New XmlDocument
            If Not cmbTemplates.Text Is Nothing Then
                xml.Load(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Plugins\TagTemplates.xml"))
                Dim node As XmlNode = Nothing
                ' SelectSingleNode returns the first match in document order, so when names repeat
                ' only the first site is removed.
                node = xml.SelectSingleNode(String.Format("//site[@name={0}]", XPathLiteral(cmbTemplates.Text)))
                If Not node Is Nothing Then
                    ' RemoveChild works only on a direct child of the root. A site nested deeper
                    ' makes it throw, and the catch logs the error without saving.
                    xml.DocumentElement.RemoveChild(node)
                End If
                ' The file is written back even when no site matched.
                xml.Save(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Plugins\TagTemplates.xml"))
            End If
            ' The reload shows the first remaining site, or clears the fields if none is left.
            LoadSites()
        Catch ex As Exception
            Dim Log As New LogFile
            Log.WriteToLog(ex.Message & " " & If(ex.InnerException Is Nothing, String.Empty, ex.InnerException.ToString))
        End Try
    End Sub

    Private Sub btnSaveThis_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveThis.Click
        SaveCurrent()
    End Sub

    Private Sub SaveCurrent()
        Try
            Dim xml As XmlDocument
            xml = New XmlDocument
            If Not cmbTemplates.Text Is Nothing Then
                xml.Load(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Plugins\TagTemplates.xml"))
                Dim node As XmlNode = Nothing
                node = xml.SelectSingleNode(String.Format("//site[@name={0}]", XPathLiteral(cmbTemplates.Text)))
                If Not node Is Nothing Then
                    ' node("tagFormat") is the first child element with that name. If there is
                    ' none, the assignment throws, the error is logged and the file is not saved.
                    node("tagFormat").InnerText = txtTemplate.Text
                    If chkInUse.Checked Then
                        ' Lowercase "true" and "false" match the exact check in LoadTemplate.
                        node("inUse").InnerText = "true"
                    Else
                        node("inUse").InnerText = "false"
                    End If
                End If
                xml.Save(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Plugins\TagTemplates.xml"))
            End If
        Catch ex As Exception
            Dim Log As New LogFile
            Log.WriteToLog(ex.Message & " " & If(ex.InnerException Is Nothing, String.Empty, ex.InnerException.ToString))
        End Try
    End Sub
End Class
