''' <summary>
''' What an imagectl shows (imagectl.dispType): 0 is a chord sheet drawn as a page, 1 an image or
''' music page (imagectl sets 1 when it loads an image file).
''' </summary>
Public Enum DisplayType
    Chords = 0
End Enum
