Imports System.IO
Imports System.Windows.Forms
Imports Microsoft.VisualBasic.FileIO
Imports Plugins.Tests
Imports Xunit

''' <summary>
''' Insert Tags, run by the host on the built plug-in, each test in a fresh working directory
''' and with no Plugins\TagTemplates.xml in the application folder, so that it starts as the
''' plug-in writes it.
''' </summary>
Public Class InsertTagsTests
    Implements IDisposable

    ''' <summary>
    ''' Captured when the test object is built so that Dispose can put the working directory back
    ''' after the constructor changes it.
    ''' </summary>
    Private ReadOnly previousDirectory As String = Environment.CurrentDirectory
    Private ReadOnly templates As String

    ''' <summary>
    ''' Each test runs in a new, empty temp directory, and any templates file left in the
    ''' application folder is deleted. The plug-in then starts from the default four sites, which
    ''' the expected outputs below rely on.
    ''' </summary>
    Public Sub New()
        Environment.CurrentDirectory = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        templates = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Plugins", "TagTemplates.xml")
        File.Delete(templates)
    End Sub

    ''' <summary>
    ''' The working directory is restored before its temp directory is removed recursively. The
    ''' templates file is deleted again so the next test also starts without it.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dim workDir As String = Environment.CurrentDirectory
        Environment.CurrentDirectory = previousDirectory
        Directory.Delete(workDir, True)
        File.Delete(templates)
    End Sub

    ''' <summary>
    ''' Answers the tags dialog by typing the comma-separated text into txtTags and pressing OK,
    ''' which is the path that reaches CreateTags.
    ''' </summary>
    Private Shared Function TagsDialog(ByVal tags As String) As Action(Of Form)
        Return Sub(dialog)
                   Session.Type(dialog, "txtTags", tags)
                   Session.Click(dialog, "btnOK")
               End Sub
    End Function

    <Fact>
    Public Sub InsertMakesATemplateLineForEachSiteInUseAndTheMarker()
        ' "mono, winforms" splits into "mono" and " winforms", and both are trimmed. Only
        ' Technorati and del.icio.us are in use by default, so two lines come out in file order,
        ' each with two links joined by ", ". The marker keeps the text exactly as typed.
        Dim output As String = Session.Run({"insert", "Insert Tags"}, TagsDialog("mono, winforms"))

        Assert.Contains(Session.Inserted("<!--StartInsertedTags: mono, winforms:EndInsertedTags-->" &
            "<p><span class=""TagSite"">Technorati:</span> <a href=""http://technorati.com/tag/mono"" rel=""tag"">mono</a>, <a href=""http://technorati.com/tag/winforms"" rel=""tag"">winforms</a></p>" &
            "<p><span class=""TagSite"">del.icio.us:</span> <a href=""http://del.icio.us/tag/mono"" rel=""tag"">mono</a>, <a href=""http://del.icio.us/tag/winforms"" rel=""tag"">winforms</a></p>"), output)
    End Sub

    <Fact>
    Public Sub InsertReadsTheTemplatesInTheApplicationFolderNotTheWorkingDirectory()
        ' The file goes into the application folder, not the working directory. A path resolved
        ' against the temp working directory would miss it, and the default sites would be
        ' inserted instead of "Mine".
        Directory.CreateDirectory(Path.GetDirectoryName(templates))
        File.WriteAllText(templates, "<tagTemplates><site name=""Mine""><tagFormat>http://mine.example/{tag}</tagFormat><inUse>true</inUse></site></tagTemplates>")

        Dim output As String = Session.Run({"insert", "Insert Tags"}, TagsDialog("mono"))

        Assert.Contains(Session.Inserted("<!--StartInsertedTags: mono:EndInsertedTags--><p><span class=""TagSite"">Mine:</span> <a href=""http://mine.example/mono"" rel=""tag"">mono</a></p>"), output)
    End Sub

    <Fact>
    Public Sub TagsAreTrimmedEncodedAndEmptyOnesSkipped()
        ' The text splits into "c#", " a&b", " " and " x y". The blank part trims to empty and is
        ' skipped, so three links remain.
        Dim output As String = Session.Run({"insert", "Insert Tags"}, TagsDialog("c#, a&b, , x y"))

        ' EscapeDataString gives c%23, a%26b and x%20y in the URLs. The link text is HTML-encoded,
        ' so & becomes &amp; while # and the space stay.
        Assert.Contains("<a href=""http://technorati.com/tag/c%23"" rel=""tag"">c#</a>, <a href=""http://technorati.com/tag/a%26b"" rel=""tag"">a&amp;b</a>, " &
            "<a href=""http://technorati.com/tag/x%20y"" rel=""tag"">x y</a></p>", output)
    End Sub

    <Fact>
    Public Sub CancelInsertsNothing()
        Dim output As String = Session.Run({"insert", "Insert Tags"}, Sub(dialog) Session.Click(dialog, "btnCancel"))

        Assert.Contains("Result: Cancel" & Environment.NewLine & "No content.", output)
    End Sub

    <Fact>
    Public Sub SaveDeleteAndAddNewChangeTheTemplatesFile()
        Session.Run({"options", "Insert Tags"},
            Sub(options)
                Dim sites As ComboBox = Session.Find(Of ComboBox)(options, "cmbTemplates")
                ' This is the file order written by CreateXmlFile.
                Assert.Equal({"Technorati", "del.icio.us", "IceRocket", "Flickr"}, sites.Items.Cast(Of String)())
                sites.SelectedItem = "IceRocket"
                ' The &amp; stored in the file comes back as a plain & once the XML is parsed.
                Assert.Equal("http://www.icerocket.com/search?tab=blog&q={tag}", Session.Find(Of TextBox)(options, "txtTemplate").Text)
                Assert.False(Session.Find(Of CheckBox)(options, "chkInUse").Checked)
                Session.Type(options, "txtTemplate", "http://icerocket.example/{tag}")
                Session.Find(Of CheckBox)(options, "chkInUse").Checked = True
                Session.Click(options, "btnSaveThis")
                sites.SelectedItem = "Flickr"
                Session.Click(options, "btnDeleteThis")
                Session.Click(options, "btnAddNew")
                Assert.Equal("Mono", sites.Text)
                ' Cancel closes the options form without undoing anything: the save, delete and
                ' add have already written the file, as the final assert shows.
                Session.Click(options, "btnCancel")
            End Sub,
            Sub(addNew)
                Session.Type(addNew, "txtName", "Mono")
                Session.Type(addNew, "txtTemplate", "http://mono.example/{tag}")
                Session.Click(addNew, "btnOK")
            End Sub)

        ' In the final file, IceRocket has its new URL and is in use, Flickr is gone, and Mono is
        ' appended last. The test expects Mono's inUse to be true even though its check box was
        ' never touched.
        Assert.Equal({"Technorati http://technorati.com/tag/{tag} true", "del.icio.us http://del.icio.us/tag/{tag} true",
                      "IceRocket http://icerocket.example/{tag} true", "Mono http://mono.example/{tag} true"},
                     XDocument.Load(templates).Root.Elements("site").Select(Function(site) site.@name & " " & site.<tagFormat>.Value & " " & site.<inUse>.Value))
    End Sub

    <Fact>
    Public Sub HtmlTemplateSavedByOkIsUsedByLaterInserts()
        Dim original As String = Nothing
        ' One session runs options, insert, then options again, and the handlers answer the forms
        ' in that order.
        Dim output As String = Session.Run({"options", "Insert Tags", "insert", "Insert Tags", "options", "Insert Tags"},
            Sub(options)
                original = Session.Find(Of TextBox)(options, "txtHTMLTemplate").Text
                Session.Type(options, "txtHTMLTemplate", "<b>{SiteName}</b> {link}")
                Session.Click(options, "btnOK")
            End Sub,
            TagsDialog("mono"),
            Sub(options)
                ' The original HTML template is typed back, so the changed setting does not leak
                ' into later tests.
                Session.Type(options, "txtHTMLTemplate", original)
                Session.Click(options, "btnOK")
            End Sub)

        Assert.Contains("<p><b>Technorati</b> <a href=""http://technorati.com/tag/mono"" rel=""tag"">mono</a></p>" &
                        "<p><b>del.icio.us</b> <a href=""http://del.icio.us/tag/mono"" rel=""tag"">mono</a></p>", output)
    End Sub

    <Fact>
    Public Sub SidebarGetsTheTagsBackFromTheContentAndUpdateRemakesItsHtml()
        Dim output As String = Session.Run({"insert", "Insert Tags", "edit"}, TagsDialog(" mono, winforms "),
            Sub(sidebar)
                Dim tags As TextBox = Session.Find(Of TextBox)(sidebar, "txtEditorTags")
                ' The box is cleared first so that the next assert proves Get Tags filled it from
                ' the content.
                tags.Text = String.Empty
                Session.Click(sidebar, "btnGetTags")
                ' The outer spaces typed into the dialog are gone from the text the sidebar reads
                ' back.
                Assert.Equal("mono, winforms", tags.Text)
                tags.Text = "vb"
                Session.Click(sidebar, "btnUpdate")
                sidebar.Close()
            End Sub)

        ' Update replaces the old marker and links with ones built from "vb".
        Assert.Contains("<!--StartInsertedTags: vb:EndInsertedTags--><p><span class=""TagSite"">Technorati:</span> <a href=""http://technorati.com/tag/vb"" rel=""tag"">vb</a></p>", output)
    End Sub

    <Fact>
    Public Sub ResizeStoresTheNewHeightAndWidth()
        ' The resize arguments are width 300, then height 120.
        Dim output As String = Session.Run({"insert", "Insert Tags", "resize", "300", "120"}, TagsDialog("mono"))

        Assert.Contains("Height: 120" & Environment.NewLine, output)
        Assert.Contains("Width: 300" & Environment.NewLine, output)
    End Sub

    <Fact>
    Public Sub ErrorsAreAppendedToTheLogFileWithAMessageBox()
        Dim log As String = Path.Combine(SpecialDirectories.CurrentUserApplicationData, "TagsLogFile.log")
        ' The log's current length is recorded so that only the text appended during this test is
        ' checked.
        Dim logged As Integer = If(File.Exists(log), File.ReadAllText(log).Length, 0)
        Directory.CreateDirectory(Path.GetDirectoryName(templates))
        ' Content that is not XML makes the template load fail.
        File.WriteAllText(templates, "not xml")
        Dim errorBox As Action(Of Form) = Sub(box)
                                              Assert.StartsWith("The program generated an error. The error has been logged to this file: ", Session.Message(box))
                                              Session.Click(box, "OK")
                                          End Sub

        ' Two error boxes are answered in turn before the options form is cancelled.
        Session.Run({"options", "Insert Tags"}, errorBox, errorBox, Sub(options) Session.Click(options, "btnCancel"))

        ' This is the XmlException message from loading "not xml".
        Assert.Contains("Data at the root level is invalid", File.ReadAllText(log).Substring(logged))
    End Sub
End Class
