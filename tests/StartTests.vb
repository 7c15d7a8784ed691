''' <summary>
''' Covers start-up: the start menu's choices set level, language, suggestions, names and tile
''' count; cancel closes the menu without a game; saving and exiting writes a game that the next
''' start-up restores, and with no saved game the menu opens.
''' </summary>
Public Class StartTests
    Inherits GameTest

    <Fact>
    Public Sub StartMenuStartsTheChosenGame()
        NewGame(StartMenu.radLevel3, StartMenu.RadSpanish, StartMenu.rad200, StartMenu.radSugNo)
        Assert.True(Started)
        Assert.Equal(3, Level)
        Assert.Equal("Spanish", Language)
        Assert.False(Suggestions)
        Assert.Equal("P1", Name1)
        Assert.Equal("Computer 3", Name2)
        Assert.Equal(200, TilesUsed.Length)
        ' Two racks of seven leave 200 - 14 = 186 tiles in the bag.
        Assert.Equal(200 - 14, BagCount())
        Assert.Equal(1, Player)
        Assert.Equal(1, Turn)
        ' A Spanish word is found, so the chosen list was loaded.
        Assert.True(CheckList("CASA"))
        Assert.True(Game.Visible)
    End Sub

    <Fact>
    Public Sub CancelLeavesTheStartMenuWithoutAGame()
        StartProgram(Function() StartMenu.Visible)
        Dim Shown As Menu1 = StartMenu
        Raise(Shown, "butCancel_Click")
        Assert.False(Started)
        Assert.True(Shown.IsDisposed)
        Assert.True(Game.Visible)
    End Sub

    <Fact>
    Public Sub StartUpResumesTheSavedGame()
        NewGame(StartMenu.rad2Player, StartMenu.radFrench)
        ' Hand-made changes mark the state, so the restore can be told apart from a new game.
        Board(5, 1).LETT = "Q"
        Board(5, 1).USED = True
        Scores(1, 1) = 12
        Turn = 2
        Player = 2
        Dim Racks As String = Rack(1) & Rack(2)
        Dim Window As Main = Game
        Raise(Window, "SaveExitTSMI_Click")
        Assert.True(Window.IsDisposed)

        ' Clearing these before restarting means the asserts can pass only from the saved game.
        Board(5, 1).LETT = " "
        Game.ClearRacks()
        Language = "English"
        StartProgram(Function() Started)
        Assert.Equal("Q", Board(5, 1).LETT)
        Assert.True(Board(5, 1).USED)
        Assert.Equal(Racks, Rack(1) & Rack(2))
        Assert.Equal(12, Scores(1, 1))
        Assert.Equal(2, Turn)
        Assert.Equal(2, Player)
        Assert.Equal("P2", Name2)
        Assert.Equal("French", Language)
        Assert.Contains("P2, it's your turn.", Messages)
    End Sub

    <Fact>
    Public Sub StartUpWithoutASavedGameOpensTheStartMenu()
        StartProgram(Function() StartMenu.Visible)
        Assert.True(StartMenu.Visible)
        Assert.False(Started)
    End Sub

End Class
