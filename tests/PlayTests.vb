''' <summary>
''' Drives two-player games through the main window's handlers: each test gives player 1 a known
''' rack, clicks cells and rack slots to lay tiles, raises the play, take-back, pass, exchange,
''' shuffle or wheel handlers, and checks board, racks, bag, scores, turn and messages.
''' </summary>
Public Class PlayTests
    Inherits GameTest

    ''' <summary>
    ''' Overwrites player 1's rack after the two-player start so each slot number maps to a known
    ''' letter.
    ''' </summary>
    Private Sub NewHumanGame(ByVal Letters As String)
        NewGame(StartMenu.rad2Player)
        SetRack(1, Letters)
    End Sub

    <Fact>
    Public Sub BoardAndRackClicksPlaceTilesThatBackReturns()
        NewHumanGame("CATSDOG")
        ' A click on (4, 9) is expected to leave the cursor at row 4, column 1 with direction 2;
        ' clicking that cell again gives direction 0.
        ClickCell(4, 9)
        Assert.Equal({4, 1, 2}, {CurRow, CurCol, StartDirection})
        ClickCell(4, 1)
        Assert.Equal(0, StartDirection)
        ' With direction 0, clicking slots 1 then 2 swaps them.
        ClickRack(1, 2)
        Assert.Equal("ACTSDOG", Rack(1))
        ClickCell(4, 1)
        ' Slots 2, 1 and 3 of ACTSDOG lay C, A, T down column 1 from row 4.
        ClickRack(2, 1, 3)
        Assert.Equal("CAT", Board(4, 1).LETT & Board(5, 1).LETT & Board(6, 1).LETT)
        Assert.Equal("   SDOG", Rack(1))
        Assert.Equal(6 + 1 + 1, CurScore)
        Assert.True(Game.butPlay.Enabled)
        Raise(Game, "butTakeBack_Click")
        Assert.Equal(" ", Board(4, 1).LETT)
        ' Take-back need not restore slot order, so the rack is compared sorted.
        Assert.Equal("ACDGOST", Sorted(Rack(1)))
        Assert.Equal(0, CurScore)
    End Sub

    <Fact>
    Public Sub PlayScoresTheWordRefillsTheRackAndPassesTheTurn()
        NewHumanGame("CATSDOG")
        Dim Bag As Integer = BagCount()
        ClickCell(5, 1)
        ClickRack(1, 2, 3)
        Raise(Game, "butPlay_Click")
        Assert.Equal(10, Scores(1, 1))
        Assert.Equal(10, Scores(1, 2))
        Assert.True(Board(7, 1).USED)
        Assert.Equal(1, Board(7, 1).PLAYER)
        Assert.DoesNotContain(" ", Rack(1))
        Assert.Equal(Bag - 3, BagCount())
        Assert.Equal(2, Turn)
        Assert.Equal(2, Player)
        Assert.Contains("P2, it's your turn.", Messages)
    End Sub

    <Fact>
    Public Sub NextRackIsDrawnOnlyAfterTheHandOverMessage()
        NewHumanGame("CATSDOG")
        Pump(Function() Not Game.TimerRack.Enabled)
        Dim RackTimerOnHandOver As Boolean = True
        ' Records the rack timer at the moment the hand-over message shows; it must be off then
        ' and on afterwards.
        WhileShown = Sub(Message) If Message.EndsWith("it's your turn.") Then RackTimerOnHandOver = Game.TimerRack.Enabled
        ClickCell(5, 1)
        ClickRack(1, 2, 3)
        Raise(Game, "butPlay_Click")
        Assert.Contains("P2, it's your turn.", Messages)
        Assert.False(RackTimerOnHandOver)
        Assert.True(Game.TimerRack.Enabled)
    End Sub

    <Fact>
    Public Sub WordsNotInTheListAreShownAndNothingIsPlayed()
        NewHumanGame("TCAXXXX")
        ClickCell(5, 1)
        ClickRack(1, 2, 3)
        ' TCA is rejected: the last message names it and nothing changes.
        Raise(Game, "butPlay_Click")
        Assert.Contains("TCA", Messages.Last())
        Assert.False(Board(5, 1).USED)
        Assert.Equal(0, Scores(1, 1))
        Assert.Equal(1, Turn)
        Assert.Equal(1, Player)
    End Sub

    <Fact>
    Public Sub SevenTilesEarnTheBonusOnTopOfThePremiums()
        NewHumanGame("RETAINS")
        ClickCell(1, 1)
        ClickRack(1, 2, 3, 4, 5, 6, 7)
        ' R and A on double letters, S on the double word: (2+1+1+2+1+1+1) * 2 + 50
        Assert.Equal(68, CurScore)
        Raise(Game, "butTakeBack_Click")
        SetRack(1, "CATXXXX")
        ClickCell(3, 1)
        ClickRack(1, 2, 3)
        ' Three tiles from row 3 put A on the row-4 double letter: 3 + 2 + 1 = 6, with no bonus.
        Assert.Equal(3 + 1 * 2 + 1, CurScore)
    End Sub

    <Fact>
    Public Sub LaterWordsMustTouchTheBoardAndLieInOneLine()
        NewHumanGame("CATSDOG")
        ClickCell(5, 1)
        ClickRack(1, 2, 3)
        Raise(Game, "butPlay_Click")
        SetRack(2, "DOGSXXX")
        ClickCell(9, 41)
        ClickCell(9, 41)
        ' DOG from (9, 41) touches nothing on the board, so it scores 0.
        ClickRack(1, 2, 3)
        Assert.Equal(0, CurScore)
        Raise(Game, "butTakeBack_Click")
        ClickCell(8, 1)
        ClickCell(8, 1)
        ' Slot 4 holds the S, which extends CAT to CATS at row 8.
        ClickRack(4)
        Assert.Equal("CATS", Board(5, 1).LETT & Board(6, 1).LETT & Board(7, 1).LETT & Board(8, 1).LETT)
        ' The double word under the T was used up by the first play.
        Assert.Equal(3 + 1 + 1 + 1, CurScore)
    End Sub

    <Fact>
    Public Sub FourPassesOrExchangesInARowEndTheGame()
        NewHumanGame("CATSDOG")
        Raise(Game, "butPass_Click")
        Assert.Equal({2, 1}, {Player, Pass})
        Inputs.Enqueue("xyz")
        Raise(Game, "butExchange_Click")
        Raise(Game, "butPass_Click")
        Assert.False(GameOver)
        Raise(Game, "butPass_Click")
        Assert.True(GameOver)
        Assert.StartsWith("Final score:", Messages.Last())
        ' The ended game is written as one nine-line record.
        Assert.Equal(9, IO.File.ReadAllLines(RecordsFile).Length)
    End Sub

    <Fact>
    Public Sub ExchangeReturnsTheTypedLettersToTheBag()
        NewHumanGame("QQXCATS")
        ' The racks drawn at the start leave gaps anywhere in the bag; with the gaps last, the
        ' returned tiles land in the same place on every run.
        TilesUsed = TilesUsed.Replace(" ", "").PadRight(TilesUsed.Length)
        ' Rack plus bag is the whole tile set and must be unchanged after the exchange.
        Dim Letters As String = Sorted(Rack(1) & TilesUsed)
        ' Lower-case input including Z, which the rack lacks; CATS must stay in slots 4 to 7.
        Inputs.Enqueue("qxz")
        Raise(Game, "butExchange_Click")
        Assert.Equal("CATS", Rack(1).Substring(3))
        Assert.DoesNotContain(" ", Rack(1))
        Assert.Contains("X", TilesUsed)
        Assert.Equal(Letters, Sorted(Rack(1) & TilesUsed))
        Assert.Equal(2, Player)
    End Sub

    <Fact>
    Public Sub ShuffleReordersTheRack()
        NewHumanGame("ABCDEFG")
        Raise(Game, "butShuffle_Click")
        Assert.NotEqual("ABCDEFG", Rack(1))
        Assert.Equal("ABCDEFG", Sorted(Rack(1)))
    End Sub

    <Fact>
    Public Sub RotateButtonsTurnTheWheelAndClicksFollow()
        NewHumanGame("CATSDOG")
        Turn = 2
        Raise(Game, "butPlus8_Click")
        Raise(Game, "butPlus2_Click")
        ' Plus 8 and plus 2 from column 1 give 11.
        Assert.Equal(11, StartCol)
        Raise(Game, "butMinus2_Click")
        Raise(Game, "butMinus8_Click")
        Raise(Game, "butMinus8_Click")
        ' 11 - 2 - 8 - 8 = -7 reads back as 73, so columns wrap at 80.
        Assert.Equal(73, StartCol)
        ClickCell(7, 73)
        Assert.Equal({7, 73}, {CurRow, CurCol})
    End Sub

    <Fact>
    Public Sub BoardClickIsMeasuredFromTheWheelCentre()
        NewHumanGame("CATSDOG")
        Turn = 2
        ' The ring-7 cell of column 73 is drawn at (235, 213); this click is 8 pixels left of it.
        Raise(Game, "pnlBoard_MouseClick", Click(227, 213))
        Assert.Equal({7, 73}, {CurRow, CurCol})
    End Sub

End Class
