''' <summary>
''' Packs chapter, music and display-mode numbers into one integer page code.
''' </summary>
Module ArchivePaging
    Public Function archImgTopage(ByVal intCh As Integer, ByVal intMusic As Integer, ByVal intBoth As Integer, ByVal intDefDisp As Integer) As Integer
        Dim tmpPgImage As Integer = 0
        ' E.g. intDefDisp 2, intBoth 1, intCh 3, intMusic 4 gives 110304.
        If intDefDisp = 2 Then tmpPgImage = 100000 + (intBoth * 10000)
        tmpPgImage = tmpPgImage + intMusic + (intCh * 100)
        Return tmpPgImage
    End Function
End Module
