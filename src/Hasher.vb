''' <summary>
''' Hashes a name into a 32-bit value. ComputeHash keeps only the text after the last tab,
''' lowercases and trims it, and mixes its ASCII bytes one at a time with shifts, XORs and wrapping
''' additions from Unchecked.
''' </summary>
Public Class Hasher
    Public Function Unchecked(ByVal Value1 As UInt32, ByVal Value2 As UInt32) As UInt32
        Dim Result As UInt32 = 0
        Dim BigResult As UInt64

        BigResult = Value1
        BigResult += Value2

        ' The sum is formed in 64 bits, and anything above UInt32.MaxValue has 2^32 taken off, so
        ' it wraps as unsigned overflow would: &HFFFFFFFF + 2 gives 1.
        If BigResult > UInt32.MaxValue Then
            BigResult -= 4294967296
            Result = BigResult
        Else
            Result = Value1 + Value2
        End If

        Return Result
    End Function

    Public Function Condition(ByVal Text As String) As String
        Dim s() As String = Split(Text, vbTab)

        If UBound(s) >= 1 Then
            Return s(UBound(s))
        Else
            Return Text
        End If

    End Function

    Public Function ComputeHash(ByVal str As String) As UInt32
        Dim result As UInt32
        Dim bytes As Byte()

        result = &H0

        str = Condition(str)
        bytes = System.Text.Encoding.ASCII.GetBytes(str.ToLower.Trim)

        Try
            ' An empty string gives no bytes, so the loop is skipped and every mixing step below
            ' works on 0, giving a hash of 0.
            For i = 0 To UBound(bytes)
                result = Unchecked(result, bytes(i))
                result = Unchecked(result, result << 10)
                result = result Xor (result >> 6)
            Next

            result = Unchecked(result, result << 3)
            result = result Xor (result >> 11)
            result = Unchecked(result, result << 15)

        Catch ex As Exception
            Return 0
        End Try

        Return result
    End Function

End Class
