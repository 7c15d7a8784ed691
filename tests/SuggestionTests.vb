Imports System.Text.RegularExpressions

Public Class SuggestionTests
    Inherits GameTest

    <Fact>
    Public Sub FindListsRankedPlaysAndChoosingOnePlacesIt()
        NewGame(StartMenu.rad2Player, StartMenu.radSugYes)
        SetRack(1, "CATSDOG")
        Raise(Game, "TFind_Click")
        Dim Shown = {Game.TSug1, Game.TSug2, Game.TSug3, Game.TSug4, Game.TSug5, Game.TSug6, Game.TSug7, Game.TSug8, Game.TSug9, Game.TSug10} _
            .Where(Function(Item) Item.Enabled).Select(Function(Item) Item.Text).ToList()
        ' Find enables up to ten items, each 'points : word'; the rest stay disabled.
        Assert.Equal(Math.Min(10, PlayNum2), Shown.Count)
        Assert.All(Shown, Sub(Text) Assert.Matches("^\d+ : [A-Z]+$", Text))
        Dim Points = Shown.Select(Function(Text) CInt(Text.Split(" "c)(0))).ToList()
        ' Plays2(1) is read before choosing, as the play behind the first item.
        Dim Chosen As PlayType = Plays2(1)
        Raise(Game, "TSug1_Click")
        ' Choosing it lays the word on the board and sets the score to its listed points, ready to
        ' play.
        Assert.Equal(Chosen.WRD, BoardWord(Chosen))
        Assert.Equal(Points(0), CurScore)
        Assert.True(Game.butPlay.Enabled)
        Raise(Game, "butPlay_Click")
        Assert.Equal(Points(0), Scores(1, 1))
        Assert.True(Board(Chosen.ROW, Chosen.COL).USED)
    End Sub

    <Fact>
    Public Sub WithoutSuggestionsFindIsOff()
        NewGame(StartMenu.rad2Player, StartMenu.radSugNo)
        ' With suggestions off the Find item starts disabled.
        Assert.False(Game.TFind.Enabled)
    End Sub

End Class
