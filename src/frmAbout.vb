''' <summary>
''' Puts frmMain's application text followed by its version into lblTitle on load.
''' </summary>
Public Class frmAbout

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblTitle.Text = frmMain.APP_TEXT & frmMain.VERSION
    End Sub
End Class
