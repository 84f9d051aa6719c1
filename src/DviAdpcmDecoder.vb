''' <summary>
''' One step of DVI/IMA ADPCM: a 4-bit code moves the predicted sample (valprev) and the step
''' index. ivaudMulti decodes its sub-blocks with it, and encodes an imported sound back.
''' </summary>
Public Class DviAdpcmDecoder

    Public Structure adpcmState
        Dim valprev As Short
        Dim index As Byte
    End Structure

    Private Shared ReadOnly indexTable() As Integer = {-1, -1, -1, -1, 2, 4, 6, 8, -1, -1, -1, -1, 2, 4, 6, 8}

    Private Shared ReadOnly stepsizeTable() As Integer = { _
        7, 8, 9, 10, 11, 12, 13, 14, 16, 17, 19, 21, 23, 25, 28, 31, 34, 37, 41, 45, _
        50, 55, 60, 66, 73, 80, 88, 97, 107, 118, 130, 143, 157, 173, 190, 209, 230, 253, 279, 307, _
        337, 371, 408, 449, 494, 544, 598, 658, 724, 796, 876, 963, 1060, 1166, 1282, 1411, 1552, 1707, 1878, 2066, _
        2272, 2499, 2749, 3024, 3327, 3660, 4026, 4428, 4871, 5358, 5894, 6484, 7132, 7845, 8630, 9493, 10442, 11487, 12635, 13899, _
        15289, 16818, 18500, 20350, 22385, 24623, 27086, 29794, 32767}

    Public Function DecodeAdpcm(ByVal code As Byte, ByRef state As adpcmState) As Short
        Dim stepSize As Integer = stepsizeTable(state.index)
        Dim vpdiff As Integer = stepSize >> 3
        If (code And 4) <> 0 Then vpdiff += stepSize
        If (code And 2) <> 0 Then vpdiff += stepSize >> 1
        If (code And 1) <> 0 Then vpdiff += stepSize >> 2

        Dim valpred As Integer = state.valprev
        If (code And 8) <> 0 Then valpred -= vpdiff Else valpred += vpdiff
        state.valprev = Math.Max(-32768, Math.Min(32767, valpred))
        state.index = Math.Max(0, Math.Min(88, state.index + indexTable(code And &HF)))
        Return state.valprev
    End Function

    ''' <summary>
    ''' The inverse of DecodeAdpcm: the code that brings valprev nearest to sample. The state moves
    ''' exactly as DecodeAdpcm moves it for that code.
    ''' </summary>
    Public Function EncodeAdpcm(ByVal sample As Short, ByRef state As adpcmState) As Byte
        Dim stepSize As Integer = stepsizeTable(state.index)
        Dim diff As Integer = CInt(sample) - state.valprev
        Dim code As Byte = 0
        If diff < 0 Then code = 8 : diff = -diff
        If diff >= stepSize Then code = code Or 4 : diff -= stepSize
        stepSize >>= 1
        If diff >= stepSize Then code = code Or 2 : diff -= stepSize
        stepSize >>= 1
        If diff >= stepSize Then code = code Or 1
        DecodeAdpcm(code, state)
        Return code
    End Function

End Class
