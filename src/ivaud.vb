''' <summary>
''' Common contract for container types. Each Index argument selects one sound in the opened
''' container; ivaudMulti treats each channel as one sound.
''' </summary>
Public Interface ivaud

    ''' <summary>
    ''' Null is the value an implementation holds before it sets its own type; ivaudMulti sets Multi
    ''' in its constructor.
    ''' </summary>
    Enum ivaudType
        Null
        Mono
        Mono2
        Multi
    End Enum

    ''' <summary>
    ''' Per-sound description. GetInfo fills it for playback, MakeHeader reads numChannels,
    ''' SampleRate and Samples16Bit from it, and GetHeader fills it from a WAV file.
    ''' </summary>
    Structure FileInfo
        ''' <summary>
        ''' file's current sample rate
        ''' </summary>
        Dim SampleRate As UInt16
        ''' <summary>
        ''' file's identifier
        ''' </summary>
        Dim Hash As UInt32
        ''' <summary>
        ''' ivaudMulti takes Hash from the channel info and Hash2 from the channel info header, so
        ''' the two can differ.
        ''' </summary>
        Dim Hash2 As UInt32
        ''' <summary>
        ''' file's size (in bytes)
        ''' </summary>
        Dim SamplesInBytes As Integer
        ''' <summary>
        ''' file's size in 16Bit samples
        ''' </summary>
        Dim Samples16Bit As Integer
        ''' <summary>
        ''' file's header offset
        ''' </summary>
        Dim Offset As Integer
        ''' <summary>
        ''' file's channel count
        ''' </summary>
        Dim numChannels As Byte
        ''' <summary>
        ''' file's play length
        ''' </summary>
        Dim PlayTime As String
        ''' <summary>
        ''' Holds bits per sample from a WAV header, such as 16, not a rate.
        ''' </summary>
        Dim BitRate As Byte
        ''' <summary>
        ''' Length of the data chunk in bytes.
        ''' </summary>
        Dim SubChunk2Size As Integer
        Dim isCompressed As Boolean
    End Structure

    ''' <summary>
    ''' File type
    ''' </summary>
    Property Type() As ivaudType
    ''' <summary>
    ''' Save?
    ''' </summary>
    Property bNeedSave() As Boolean
    ''' <summary>
    ''' Current play position
    ''' </summary>
    Property PlayPosition() As Integer
    ''' <summary>
    ''' Count of files
    ''' </summary>
    Property FileCount() As Integer
    ''' <summary>
    ''' File name
    ''' </summary>
    Property Filename() As String
    ''' <summary>
    ''' File path
    ''' </summary>
    Property Filepath() As String

    ''' <summary>
    ''' Load IVAUD into memory
    ''' </summary>
    ''' <returns>Uh uh, was it successful?</returns>
    Function Read() As Boolean
    ''' <summary>
    ''' Writes IVAUD file
    ''' </summary>
    Function Save() As Boolean

    ''' <summary>
    ''' Extracts the specified sound file as byte array (ADPCM WAV)
    ''' </summary>
    ''' <param name="Index">File to extract</param>
    ''' <returns>File as byte array (ADPCM WAV)</returns>
    Function Extract(ByVal Index As Integer) As Array

    ''' <summary>
    ''' Gets info about specified sound
    ''' </summary>
    ''' <param name="Index">File to get info from</param>
    ''' <returns>Info about selected file.</returns>
    Function GetInfo(ByVal Index As Integer) As ivaud.FileInfo

    Function GetWaveForm(ByVal Index As Integer) As Array

    ''' <summary>
    ''' Replaces specified file with given ADPCM WAV file
    ''' </summary>
    ''' <param name="Index">File to replace</param>
    ''' <param name="Filename">File to replace WITH</param>
    ''' <returns>Uh uh, replace it</returns>
    Function Replace(ByVal Index As Integer, ByVal Filename As String) As Boolean

    ''' <summary>
    ''' Plays the specified sound
    ''' </summary>
    ''' <param name="Index">Sound to play</param>
    Sub Play(ByVal Index As Integer, Optional ByVal bLoop As Boolean = False)
    ''' <summary>
    ''' Stops the playback
    ''' </summary>
    Sub StopPlayback()

End Interface
