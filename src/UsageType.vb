''' <summary>
''' How a song was shown, as stored in Song.UsageType and in the statistics (AddToStats): 0 the
''' chord sheet, 1 the images/music. AddToStats also reads 3 as both together.
''' </summary>
Public Enum UsageType
    chordsheet = 0
    image = 1
End Enum
