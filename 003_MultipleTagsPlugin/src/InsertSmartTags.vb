' A smart content source for the Writer API. Inserting content opens FormTags and passes the
' entered text to CreateTags, and the resulting HTML is stored in the content's "TAGS" property.
' Publishing returns that stored string as it is. Options are edited in FormTagsOptions, and
' editing existing content is handed to TagsEditor.
Imports WindowsLive.Writer.Api
Imports System.Xml.XPath
Imports WindowsLive.Writer.Controls
Imports System
Imports System.Runtime.InteropServices

<WriterPlugin("d7bf807d-7bb0-458a-811f-90c51817d5c2", "Insert Tags", Description:="Inserts tags (e.g. Technorati) and links into your post.", HasEditableOptions:=True, PublisherUrl:="http://plugins.example/windows-live-writer-plugins", ImagePath:="Tags.png")> _
<InsertableContentSource("Tags")> _
Public Class InsertSmartTags
    Inherits SmartContentSource

    ''' <summary>
    ''' Holds the raw text from the most recent insert and is shared by all instances.
    ''' </summary>
    Public Shared myTags As String = String.Empty
    Public Shared arSites As ArrayList
    Public Shared mySitesTags As IProperties

    'Called when user clicks to insert a new smart content
    Public Overrides Function CreateContent(ByVal dialogOwner As System.Windows.Forms.IWin32Window, ByVal newContent As ISmartContent) As System.Windows.Forms.DialogResult
        Using tagsForm As New FormTags
            Dim objRes As System.Windows.Forms.DialogResult
            objRes = tagsForm.ShowDialog
            Dim ct As New CreateTags
            Try
                If objRes = Windows.Forms.DialogResult.OK Then
                    myTags = tagsForm.txtTags.Text
                    ' The HTML is built here, not the raw text, so GeneratePublishHtml does no
                    ' conversion. A cancelled dialog leaves the properties unchanged and its
                    ' result is returned.
                    newContent.Properties.SetString("TAGS", ct.CreateTags(myTags))
                End If
                Return objRes
            Catch ex As Exception
                Dim Log As New LogFile
                Log.WriteToLog(ex.Message & " " & If(ex.InnerException Is Nothing, String.Empty, ex.InnerException.ToString))
            End Try
        End Using
    End Function

    Public Overrides Sub EditOptions(ByVal dialogOwner As System.Windows.Forms.IWin32Window)
        ' The form's own handlers log their errors; anything else that escapes ShowDialog is
        ' discarded here.
        Using optionsForm As New FormTagsOptions
            Try
                optionsForm.ShowDialog()
            Catch ex As Exception

            End Try
        End Using
    End Sub

    Public Overrides Function CreateEditor(ByVal editorSite As ISmartContentEditorSite) As SmartContentEditor
        Return New TagsEditor(editorSite)
    End Function

    'Generate the html that is shown in the editor window and is published
    Public Overrides Function GeneratePublishHtml(ByVal content As ISmartContent, ByVal publishingContext As IPublishingContext) As String
        Try
            ' Content that has no "TAGS" property publishes as an empty string.
            Return content.Properties.GetString("TAGS", String.Empty)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

#Region "Resize functions"
    Public Overrides ReadOnly Property ResizeCapabilities() As ResizeCapabilities
        Get
            Return WindowsLive.Writer.Api.ResizeCapabilities.Resizable
        End Get
    End Property

    Public Overrides Sub OnResizeComplete(ByVal content As ISmartContent, ByVal newSize As System.Drawing.Size)
        MyBase.OnResizeComplete(content, newSize)
        ' The size is stored as decimal strings after the base call runs. For example, 300 by 120
        ' stores "120" under Height and "300" under Width.
        content.Properties.SetString("Height", newSize.Height.ToString())
        content.Properties.SetString("Width", newSize.Width.ToString())
    End Sub
#End Region

End Class
