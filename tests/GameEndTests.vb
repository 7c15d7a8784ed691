''' <summary>
''' Tests the end of a game when a side plays its last tiles with the bag empty. The opponent's rack
''' value moves to the side that went out, and a record is written.
''' </summary>
Public Class GameEndTests
    Inherits GameTest

    <Fact>
    Public Sub GoingOutEndsTheGameWithTheRackAdjustmentAndARecord()
        NewGame(StartMenu.rad2Player)
        SetRack(1, "CAT")
        SetRack(2, "DOGXXXX")
        ' One hundred spaces leave no tile to draw after CAT.
        TilesUsed = Space(100)
        ClickCell(5, 1)
        ClickRack(1, 2, 3)
        Raise(Game, "butPlay_Click")
        Assert.True(GameOver)
        ' CAT scores 10 and the opponent holds 2 + 1 + 2 + 4 * 8 = 37 points.
        Assert.Equal({47, -37}, {Scores(1, 1), Scores(2, 1)})
        Assert.Contains("P1: 10 + 37 = 47", Messages.Last())
        Dim Record() As String = IO.File.ReadAllLines(RecordsFile)
        Assert.Equal({"P1", "47", "P2", "-37", "100", "0"}, Record.Take(6))
        ' The seventh record line is skipped.
        Assert.Equal({"E", "True"}, Record.Skip(7))
        Assert.False(Game.butPlay.Enabled)
        Assert.False(Game.pnlRack.Enabled)
    End Sub

End Class
