''' <summary>
''' Shows how far a long operation (extraction, decoding) has come. A click on btnCancel during the
''' work sets bCancel, which the work checks; after SetFinished the button closes the window.
''' </summary>
Public Class frmProgress

    Public bCancel As Boolean = False
    Private bFinished As Boolean = False

    ''' <summary>
    ''' Starts an operation: text, range and value of the bar, bCancel cleared.
    ''' </summary>
    Public Sub SetProgressEx(ByVal Text As String, ByVal Min As Integer, ByVal Max As Integer, ByVal Value As Integer)
        bCancel = False
        bFinished = False
        btnCancel.Text = "Cancel"
        pBar.Minimum = Min
        pBar.Maximum = Max
        SetProgress(Text, Value)
    End Sub

    ''' <summary>
    ''' A Value of -1 leaves the bar as it is.
    ''' </summary>
    Public Sub SetProgress(ByVal Text As String, ByVal Value As Integer)
        lblText.Text = Text
        If Value <> -1 Then pBar.Value = Value
        Me.Refresh()
    End Sub

    Public Sub SetPBar2(ByVal Visible As Boolean, ByVal Min As Integer, ByVal Max As Integer, ByVal Value As Integer)
        pBar2.Visible = Visible
        pBar2.Minimum = Min
        pBar2.Maximum = Max
        pBar2.Value = Value
    End Sub

    Public Sub SetFinished()
        bFinished = True
        pBar2.Visible = False
        btnCancel.Text = "Close"
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        If bFinished Then Me.Close() Else bCancel = True
    End Sub

    Private Sub frmProgress_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        frmMain.Enabled = True
    End Sub
End Class
