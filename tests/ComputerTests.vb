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
    Public Sub RankingCountsOnlyTheTilesLeftOnTheRack()
        NewGame(StartMenu.rad2Player)
        SetRack(1, "ZBA")
        PlayNum = 2
        Plays(1) = New PlayType With {.ROW = 5, .COL = 1, .DIR = "V", .WRD = "ZA"}
        Plays(2) = New PlayType With {.ROW = 5, .COL = 1, .DIR = "V", .WRD = "BA"}
        Game.RankPlays()
        Dim ZA As PlayType = Plays2.Skip(1).Take(PlayNum2).First(Function(P) P.WRD = "ZA")
        Dim BA As PlayType = Plays2.Skip(1).Take(PlayNum2).First(Function(P) P.WRD = "BA")
        ' ZA keeps the B (3 points) on the rack, BA the Z (10 points).
        Assert.Equal(ZA.SCR - BA.SCR + 10 - 3, ZA.RANK - BA.RANK)
    End Sub

    <Fact>
    Public Sub PrefixSearchesCopyTheWholeRunWhereverItLies()
        Language = "English"
        ReadWords()
        ' The last word is found at the end of the range, not at the first midpoint.
        Dim Last As String = Wrds(MaxI)
        Assert.True(MakeShortList(Last))
        Assert.Equal({Last}, ShortList.Skip(1).Take(NShortList))
        ' Thousands of words start with S; each is found in them, however deep it lies.
        Assert.True(MakeShortList("S"))
        Dim Entries() As String = ShortList.Skip(1).Take(NShortList).ToArray()
        For Each Entry As String In Entries.Where(Function(E, K) K Mod 97 = 0).Concat({Entries.Last()})
            Assert.True(MakeShorterList(Entry), Entry)
            Assert.StartsWith(Entry, ShorterList(1))
        Next
    End Sub

    ''' <summary>Puts a tile played on an earlier turn at ring RowX, column ColX.</summary>
    Private Shared Sub PutTile(ByVal RowX As Integer, ByVal ColX As Integer, ByVal Letter As String)
        Board(RowX, ColX).LETT = Letter
        Board(RowX, ColX).PTS = PointsOf(Letter)
        Board(RowX, ColX).USED = True
    End Sub

    Private Shared Function FoundPlays() As List(Of String)
        Return Enumerable.Range(1, PlayNum).Select(Function(K) Plays(K).DIR & Plays(K).ROW & "," & Plays(K).COL & " " & Plays(K).WRD).ToList()
    End Function

    <Fact>
    Public Sub CrossSearchesTryEachSecondTileOnItsOwnWord()
        NewGame(StartMenu.rad2Player)
        PutTile(3, 1, "T")
        PutTile(11, 3, "T")
        SetRack(1, "COA")
        PlayNum = 0
        CheckCrossVert()
        CheckCrossHor()
        ' C and O are tried as second tiles first, and deeper tiles are tried on COT and OCT.
        Dim Found As List(Of String) = FoundPlays()
        For Each Expected As String In {"V1,1 CAT", "V1,1 OAT", "H11,1 CAT", "H11,1 OAT"}
            Assert.Contains(Expected, Found)
        Next
    End Sub

    <Fact>
    Public Sub WholeWordSearchKeepsToFreeCellsAndSeesTouchesAcrossTheSeam()
        NewGame(StartMenu.rad2Player)
        Turn = 2
        ' CAB laid from ring 10 column 1 would need the cell of the T.
        PutTile(10, 5, "T")
        PutTile(10, 7, "S")
        SetRack(1, "CAB")
        AllPossible()
        PlayNum = 0
        CheckWholeWordsHorVer()
        For Each Play As PlayType In Plays.Skip(1).Take(PlayNum).Where(Function(P) P.DIR = "H")
            Assert.All(Enumerable.Range(0, Play.WRD.Length), Sub(K) Assert.False(Board(Play.ROW, (Play.COL + K * Factor(Play.ROW) - 1) Mod 80 + 1).USED, Play.WRD))
        Next
        ' AT on ring 6 from column 79 runs across the seam to column 1, over the O on ring 7.
        PutTile(7, 1, "O")
        SetRack(1, "AT")
        AllPossible()
        PlayNum = 0
        CheckWholeWordsHorVer()
        Assert.Contains("H6,79 AT", FoundPlays())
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
