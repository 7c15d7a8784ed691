''' <summary>
''' Tests the saved-game files: the text file written on Save and Exit, the older binary file read
''' back by OpenFileOld, and game files that are too short to load. Each test checks line counts and
''' positions, so a change to the save order or layout must be matched here.
''' </summary>
Public Class FileTests
    Inherits GameTest

    <Fact>
    Public Sub SaveExitWritesTheGameFileInItsLayout()
        NewGame(StartMenu.radLevel2, StartMenu.radFrench, StartMenu.radSugNo)
        SetRack(1, "ABCDEFG")
        Scores(1, 1) = 31
        Raise(Game, "SaveExitTSMI_Click")
        Dim Lines() As String = IO.File.ReadAllLines(GameFile)
        ' Five lines a cell for 11 x 80 cells, two a rack slot for 2 x 8 slots, then 17 lines.
        Assert.Equal(4400 + 32 + 17, Lines.Length)
        ' Each cell's five lines in order, as written for the first cell of a new game.
        Assert.Equal({" ", "0", "False", "DL", "0"}, Lines.Take(5))
        ' Skipping 4402 lines passes the cells and one rack slot pair, so the next lines are the A
        ' with 1 point and the B with 3.
        Assert.Equal({"A", "1", "B", "3"}, Lines.Skip(4400 + 2).Take(4))
        ' The 31 set in Scores(1, 1) is the fourth of these lines.
        Assert.Equal({"1", "1", "2", "31"}, Lines.Skip(4433).Take(4))
        ' At level 2 the second name is saved as "Computer 2", not the P2 that was typed.
        Assert.Equal({"False", "0", "0", "P1", "Computer 2", "French", "False"}, Lines.Skip(4442))
    End Sub

    <Fact>
    Public Sub TheOldBinaryLoaderKeepsTheSavedBag()
        ' Writes the same order of fields in binary, with shorts and Booleans instead of lines.
        Using Writer As New IO.BinaryWriter(IO.File.Create(IO.Path.Combine(ScoresFolder, "Game SaveW.bin")))
            For Cell As Integer = 1 To 11 * 80
                Writer.Write(" ") : Writer.Write(CShort(0)) : Writer.Write(False) : Writer.Write("NO") : Writer.Write(CShort(0))
            Next
            For Slot As Integer = 1 To 2 * 8
                Writer.Write("A") : Writer.Write(CShort(1))
            Next
            ' Spaces in the bag string stand for tiles already drawn.
            Writer.Write("AB  C")
            Writer.Write(CShort(9)) : Writer.Write(CShort(1)) : Writer.Write(2)
            For Each Score As Integer In {10, 20, 20, 5, 6, 6}
                Writer.Write(Score)
            Next
            ' A finished game, read back without starting a turn.
            Writer.Write(True) : Writer.Write(CShort(0)) : Writer.Write(CShort(0))
            Writer.Write("P1") : Writer.Write("P2") : Writer.Write("English") : Writer.Write(False)
        End Using
        Assert.True(Game.OpenFileOld())
        Assert.Equal("AB  C", TilesUsed)
        ' "AB  C" has three letters and two spaces, so three tiles are left.
        Assert.Equal(3, TilesLeft)
    End Sub

    <Fact>
    Public Sub AnEmptyOrShortGameFileIsRejectedAndLeftClosed()
        IO.File.WriteAllText(GameFile, "")
        ' An empty file and 4400 lines, fewer than one full layout, must both fail to load.
        Assert.False(Game.OpenFile())
        IO.File.WriteAllLines(GameFile, Enumerable.Repeat("0", 4400))
        Assert.False(Game.OpenFile())
        IO.File.Delete(GameFile)
        Assert.False(Started)
    End Sub

End Class
