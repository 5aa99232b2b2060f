' Appends a timestamped line to TagsLogFile.log in the current user's application data folder,
' then shows an error box naming that file.
Option Explicit On
Option Strict On
Imports System
Imports System.IO
Imports System.Security.Permissions
Imports System.Windows.Forms


Public Class LogFile
    Public Sub WriteToLog(ByVal Text As String)
        Try
            ' The final True appends, so earlier entries are kept.
            My.Computer.FileSystem.WriteAllText(My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\" & "TagsLogFile.log", FormatDateTime(Now, DateFormat.GeneralDate) & ": " & Text & vbCrLf, True)
            MessageBox.Show("The program generated an error. The error has been logged to this file: " & My.Computer.FileSystem.SpecialDirectories.CurrentUserApplicationData & "\" & "TagsLogFile.log. Please notify the developer by sending an e-mail (including the error-log) to the address found on the contact page at this website: http://plugins.example", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            ' If logging fails, a shorter message is shown and nothing is rethrown, so callers'
            ' catch blocks never see logging errors.
            MessageBox.Show("Error while writing logfile." & ex.Message)
        End Try
    End Sub
End Class
