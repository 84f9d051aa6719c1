''' <summary>
''' Reads the newest version number from My.Settings.UpdateUrl and says whether this one is older.
''' </summary>
Public Class frmUpdate

    Private Sub frmUpdate_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Repaints the window before the download, which blocks this thread until it ends or
        ' fails.
        Me.Refresh()
        lblStatus.Text = CheckVersion()
    End Sub

    ''' <summary>
    ''' Returns a message for lblStatus rather than throwing: a failed download and text that does
    ''' not parse as a Version both give the unreachable message.
    ''' </summary>
    Public Function CheckVersion() As String
        Dim newest As Version
        Try
            newest = New Version(New Net.WebClient().DownloadString(My.Settings.UpdateUrl).Trim)
        Catch ex As Exception
            Return "The update server can't be reached at this time. Please try again later."
        End Try
        ' Versions compare part by part, so 1.10 counts as newer than 1.9. An equal version falls
        ' through to the newest message.
        If My.Application.Info.Version < newest Then
            Return "Version " & newest.ToString & " is available. You have version " & My.Application.Info.Version.ToString & "."
        End If
        Return "You have the newest version (" & My.Application.Info.Version.ToString & ")."
    End Function
End Class
