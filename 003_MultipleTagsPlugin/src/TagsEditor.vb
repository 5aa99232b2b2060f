' Editor panel for a smart content item that moves tag text between its text box, the shared
' InsertSmartTags.myTags value and the item's TAGS property; Update writes the box into TAGS, Get
' Tags reads the marked text back out.
Imports WindowsLive.Writer.Api

Class TagsEditor
    Inherits WindowsLive.Writer.Api.SmartContentEditor

    Public Sub New(ByVal editorSite As ISmartContentEditorSite)
        MyBase.New()
        Me.InitializeComponent()
        Me.txtEditorTags.Text = InsertSmartTags.myTags
    End Sub

    Private Sub btnUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        Dim ct As New CreateTags
        InsertSmartTags.myTags = Me.txtEditorTags.Text
        SelectedContent.Properties.SetString("TAGS", ct.CreateTags(InsertSmartTags.myTags.Trim))
        ' Tells the host that the item's content changed after TAGS is set.
        OnContentEdited()
    End Sub

    Private Sub FindTags()
        Dim StartPos As Integer = 0
        Dim EndPos As Integer = 0

        StartPos = InStr(SelectedContent.Properties.GetString("TAGS", String.Empty), "StartInsertedTags:")
        EndPos = InStr(SelectedContent.Properties.GetString("TAGS", String.Empty), ":EndInsertedTags")

        ' Without the marker, myTags keeps its earlier value.
        If InStr(SelectedContent.Properties.GetString("TAGS", String.Empty), "StartInsertedTags") > 0 Then
            ' For "StartInsertedTags: a b:EndInsertedTags", InStr gives 1-based StartPos 1 and
            ' EndPos 23, so Substring(19, 3) yields "a b".
            InsertSmartTags.myTags = SelectedContent.Properties.GetString("TAGS", String.Empty).Substring(StartPos + 18, EndPos - (StartPos + 19)).Trim()
        End If
    End Sub

    Private Sub btnGetTags_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnGetTags.Click
        FindTags()
        Me.txtEditorTags.Text = InsertSmartTags.myTags

    End Sub
End Class
