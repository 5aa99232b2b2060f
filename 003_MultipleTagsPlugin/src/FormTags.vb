' A dialog for entering tags: each time it is activated the tag box takes focus, and the OK and
' Cancel buttons set DialogResult, which closes a form shown with ShowDialog and tells the caller
' which button was pressed. On load it makes sure a tag template XML file exists in the Plugins
' folder under the application directory, creating it through CreateXmlFile and logging any
' failure through LogFile. It also reports the executing assembly's version and title.
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.IO
Imports System
Imports System.Xml

Public Class FormTags

    Private Sub FormTags_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' When the the form gets focus, we'll select the editing area of the control
        txtTags.Focus()
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' Assigning DialogResult is what ends ShowDialog; the caller reads OK here and Cancel
            ' from the other button.
            DialogResult = DialogResult.OK

        Catch ex As System.Exception
            ' do nothing
        End Try
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub


    Private Sub FormTags_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            'Create XML file
            Dim xmlFileName As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Plugins\TagTemplates.xml")
            ' The path is built from the application folder, whatever the working directory.
            ' An existing template file is never overwritten; it is only created when missing.
            If Not My.Computer.FileSystem.FileExists(xmlFileName) Then
                Dim xmlFile As New CreateXmlFile
                xmlFile.CreateXMLFile()
            End If

        Catch ex As System.Exception
            ' Load errors are logged, not shown, so the form still opens; the message is followed
            ' by a space and the inner exception's full text, or nothing when there is none.
            Dim logfile As New LogFile
            Dim innerText As String = ""
            If ex.InnerException IsNot Nothing Then
                innerText = ex.InnerException.ToString
            End If
            logfile.WriteToLog(ex.Message + " " + innerText)
        End Try
    End Sub
    Public Function GetProgramVersion() As String
        Dim Major As String = ""
        Dim Minor As String = ""
        Dim Build As String = ""
        Dim Revision As String = ""
        Dim TheVersion As String = ""

        Major = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.Major.ToString()
        Minor = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.Minor.ToString()
        Revision = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.Revision.ToString()
        Build = System.Reflection.Assembly.GetExecutingAssembly.GetName.Version.Build.ToString()

        TheVersion = "v" & Major & "." & Minor & "." & Revision & " " & "Build" & " " & Build
        GetProgramVersion = TheVersion
    End Function
    ''' <summary>
    ''' Returns the assembly's title attribute when it is present and not empty.
    ''' </summary>
    Public ReadOnly Property AssemblyTitle() As String
        Get
            Dim attributes() As Object = System.Reflection.Assembly.GetExecutingAssembly().GetCustomAttributes(GetType(Reflection.AssemblyTitleAttribute), False)
            If attributes.Length > 0 Then
                Dim titleAttribute As Reflection.AssemblyTitleAttribute = CType(attributes(0), Reflection.AssemblyTitleAttribute)
                If titleAttribute.Title <> "" Then
                    Return titleAttribute.Title
                End If
            End If
            ' Otherwise it falls back to the assembly file name without its extension, so a code
            ' base ending in "Plugin.dll" gives "Plugin".
            Return System.IO.Path.GetFileNameWithoutExtension(System.Reflection.Assembly.GetExecutingAssembly().CodeBase)
        End Get
    End Property
End Class
