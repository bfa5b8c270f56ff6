''' <summary>
''' Numbers the audio formats as Short codes, with zero meaning unrecognized.
''' </summary>
Public Enum AudioFormatID As Short
    UNKNOWN = 0
    MPEG = 1
    WMA = 2
    MONKEY = 3
    FLAC = 4
    WAV = 5
    OGGVORBIS = 6
    MPEGPLUS = 7
    AAC = 8
    MP4M4A = 9
    TTA = 10
    WAVPACK = 11
End Enum
