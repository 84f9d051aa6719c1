''' <summary>
''' Hashes the typed name as you type, so that a names file for -hash can be checked.
''' </summary>
Public Class frmDebug

    Private Sub txtName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtName.TextChanged
        lblHash.Text = "0x" & New Hasher().ComputeHash(txtName.Text).ToString("X8")
    End Sub
End Class
