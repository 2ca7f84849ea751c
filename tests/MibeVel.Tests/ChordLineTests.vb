' Checks that chord lines are told apart from lyric lines, that a chord line is transposed with
' its chords kept in their columns, and that key names are mapped by a SongKey built with a
' language index.
Imports Xunit
Imports MibeVel

''' <summary>
''' The chord editor's chord-line recognition and transposition (AFmodule.IsChordLn,
''' TransposedChordLine), which need no database.
''' </summary>
Public Class ChordLineTests

    ''' <summary>
    ''' xUnit builds a new instance for each fact, so TestStart.Chords runs before every test here.
    ''' </summary>
    Public Sub New()
        TestStart.Chords()
    End Sub

    <Fact>
    Public Sub ChordLinesAreRecognisedAndLyricsAreNot()
        Assert.True(IsChordLn("C   G/B   Am7   Fmaj7", 0))
        Assert.True(IsChordLn("Dsus4  D  G(add9)", 0))
        Assert.False(IsChordLn("Amazing grace how sweet the sound", 0))
    End Sub

    <Fact>
    Public Sub ChordLineIsTransposedUpAWholeTone()
        Dim key As New SongKey(0) With {.CurrentKey = "C"}
        key.chgFlat("C")
        key.setTransposeKey(2)
        key.TransValue = 2
        ' Each chord moves up a whole tone, so C becomes D, G/B becomes A/C#, Am7 becomes Bm7 and
        ' Fmaj7 becomes Gmaj7. A/C# is one character longer than G/B, so the gap after it shrinks
        ' from three spaces to two, which keeps Bm7 and Gmaj7 starting at columns 10 and 16 as
        ' before.
        Assert.Equal("D   A/C#  Bm7   Gmaj7", TransposedChordLine("C   G/B   Am7   Fmaj7", key, 0))
    End Sub

    <Fact>
    Public Sub GermanKeyNamesTakeTheirItalianNames()
        Dim key As New SongKey(2)
        Assert.Equal("Si", key.validKey("H"))
        Assert.Equal("Sib", key.validKey("Bb"))
    End Sub
End Class
