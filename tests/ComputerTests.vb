Public Class ComputerTests
    Inherits GameTest

    Private Shared Function TopRank() As Integer
        Return Enumerable.Range(1, PlayNum2).Max(Function(Index) Plays2(Index).RANK)
    End Function

    <Fact>
    Public Sub ComputerAnswersWithALegalPlayFromItsBand()
        NewGame(StartMenu.radLevel2)
        SetRack(1, "CATSXYZ")
        SetRack(2, "DOGEARS")
        ClickCell(3, 1)
        ClickRack(1, 2, 3)
        Raise(Game, "butPlay_Click")
        Dim Chosen As PlayType = Plays2(PlayI)
        Assert.Equal(3, Turn)
        Assert.Equal(1, Player)
        Assert.True(CheckList(Chosen.WRD))
        Assert.Equal(Chosen.WRD, BoardWord(Chosen))
        Assert.Equal(Chosen.SCR, Scores(2, 1))
        Assert.InRange(Int(Chosen.RANK * 100 / TopRank()), MinScore, MaxScore)
    End Sub

    <Fact>
    Public Sub Level4PlacesTheTopRankedPlay()
        NewGame(StartMenu.radLevel4)
        SetRack(1, "ATXXXXX")
        SetRack(2, "QUIZSSE")
        ClickCell(5, 1)
        ClickRack(1, 2)
        Raise(Game, "butPlay_Click")
        Dim Chosen As PlayType = Plays2(PlayI)
        Assert.Equal(TopRank(), Chosen.RANK)
        Assert.Equal(Chosen.WRD, BoardWord(Chosen))
        Assert.Equal(Chosen.SCR, Scores(2, 1))
    End Sub

    <Fact>
    Public Sub Level5PlaysOneMovePerPlayAndRedrawsAfterIt()
        NewGame(StartMenu.radLevel5)
        ' Racks drawn at random can hold no word at all, and the side would exchange instead.
        SetRack(1, "CATSDOG")
        SetRack(2, "DOGEARS")
        Game.Timer1.Enabled = False
        Game.TimerRack.Enabled = False
        Raise(Game, "butPlay_Click")
        Assert.Equal(2, Turn)
        Assert.Equal(2, Player)
        Assert.True(Scores(1, 1) > 0)
        Assert.True(Game.butPlay.Enabled)
        Assert.True(Game.Timer1.Enabled)
        Assert.True(Game.TimerRack.Enabled)
        Raise(Game, "butPlay_Click")
        Assert.Equal(1, Player)
        Assert.Equal(3, Turn)
    End Sub

    <Fact>
    Public Sub Level5ExchangeRenewsTheRackOfTheSideThatExchanges()
        NewGame(StartMenu.radLevel5)
        SetRack(1, "ABCDEFG")
        SetRack(2, "HIJKLMN")
        Dim Bag As Integer = BagCount()
        Game.CompExchange()
        Assert.NotEqual("ABCDEFG", Rack(1))
        Assert.Equal("HIJKLMN", Rack(2))
        Assert.Equal(Bag, BagCount())
    End Sub

    <Fact>
    Public Sub ExchangeCountsAsAPassBeforeTheComputerTurn()
        NewGame(StartMenu.radLevel1)
        SetRack(1, "QQXXZZV")
        SetRack(2, "DOGEARS")
        Inputs.Enqueue("QQ")
        Raise(Game, "butExchange_Click")
        Assert.Equal(2, Turn)
        Assert.Equal(0, Pass)
        Assert.Equal(1, Player)
    End Sub

End Class
