''' <summary>
''' Tests the Help menu items. These are the rules text, the two-letter words of the chosen
''' language, the count of letters not yet played, and redrawing the board. Each test starts a new
''' game first, and results are read from the form or from the recorded MsgBox text.
''' </summary>
Public Class HelpTests
    Inherits GameTest

    <Fact>
    Public Sub InstructionsShowTheRules()
        NewGame(StartMenu.rad2Player)
        Raise(Game, "InstructionsTSMI1_Click")
        Dim Help As Instruct = Global.Wheel_of_Words_2.My.MyProject.Forms.Instruct
        Assert.True(Help.Visible)
        Assert.Contains("A 50 point bonus is given if you use all seven of your letters.", Help.txtInstruct.Text)
    End Sub

    <Fact>
    Public Sub TwoLetterWordsComeFromTheChosenList()
        NewGame(StartMenu.rad2Player, StartMenu.RadSpanish)
        Raise(Game, "TwoLetterTSMI1_Click")
        ' Two-letter entries of the word file, in file order.
        Dim Expected = IO.File.ReadAllLines(IO.Path.Combine(Application.StartupPath, "Words", "Spanish.txt")).Where(Function(W) W.Length = 2)
        Assert.Equal(Expected, Messages.Last().Split({" "c, ChrW(13), ChrW(10)}, StringSplitOptions.RemoveEmptyEntries))
    End Sub

    <Fact>
    Public Sub LettersNotYetPlayedCountTheBagAndBothRacks()
        NewGame(StartMenu.rad2Player)
        SetRack(1, "AAAAAAA")
        SetRack(2, "ZZZZZZZ")
        TilesUsed = "Q B Q"
        Raise(Game, "LettersTSMI1_Click")
        ' One group per letter A to Z, each ending in a space. C to P have none, giving 14 spaces,
        ' and R to Y give 8.
        Assert.Equal("AAAAAAA B " & Space(14) & "QQ " & Space(8) & "ZZZZZZZ ", Messages.Last())
    End Sub

    <Fact>
    Public Sub AFinishedGameResumesWithItsWordList()
        NewGame(StartMenu.rad2Player, StartMenu.radGerman)
        GameOver = True
        Raise(Game, "SaveExitTSMI_Click")
        ' Clearing the word count makes the resumed game load its word list again.
        MaxI = -1
        StartProgram(Function() Started)
        Assert.True(GameOver)
        Raise(Game, "TwoLetterTSMI1_Click")
        Assert.Contains("AB", Messages.Last().Split())
    End Sub

    <Fact>
    Public Sub RedrawPaintsTheBoardAgain()
        NewGame(StartMenu.rad2Player)
        ' Lets the window paint once before it is cleared.
        Pump(Function() False, 500)
        Using Pen As Graphics = Game.pnlBoard.CreateGraphics()
            Pen.Clear(Color.Black)
        End Using
        Raise(Game, "RedrawToolStripMenuItem_Click")
        Dim Corner As Point = Game.pnlBoard.PointToScreen(New Point(5, 415))
        Using Shot As New Bitmap(1, 1)
            Using Pen As Graphics = Graphics.FromImage(Shot)
                Pen.CopyFromScreen(Corner, Point.Empty, New Size(1, 1))
            End Using
            ' A board pixel must be tan again after the redraw.
            Assert.Equal(Color.Tan.ToArgb(), Shot.GetPixel(0, 0).ToArgb())
        End Using
    End Sub

End Class
