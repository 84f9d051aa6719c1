''' <summary>
''' Names a sound by its hash. With -hash FILE (frmMain.bHash) every line of FILE is a name, the
''' text after its last tab; a hash with no name, or no -hash at all, gives "0x" and 8 lower-case
''' hex digits.
''' </summary>
Public Class ivaudFilename
    Private Names As New Dictionary(Of UInt32, String)

    Public Sub New()
        If frmMain.bHash(0) <> "1" Then Exit Sub
        Dim hasher As New Hasher
        For Each line As String In IO.File.ReadAllLines(frmMain.bHash(1))
            If line.Trim <> "" Then Names(hasher.ComputeHash(line)) = hasher.Condition(line)
        Next
    End Sub

    Public Function GetFilename(ByVal Hash As UInt32) As String
        If Names.ContainsKey(Hash) Then Return Names(Hash)
        Return "0x" & Hash.ToString("x8")
    End Function

End Class
