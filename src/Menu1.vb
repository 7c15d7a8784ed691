''' <summary>
''' A setup dialog that starts a new game. On load, it enables a language option only when that
''' language's word file exists under the Words folder, and it closes if there are none. Pressing OK
''' copies the chosen suggestion setting, language, level, tile count and player names into shared
''' variables. It then has Main reset the racks, board, scores and turn state before starting the
''' first turn and the timers. However the dialog closes, its FormClosed handler shows Main again.
''' </summary>
Public Class Menu1

  Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
  Handles butOK.Click
    If radSugYes.Checked = True Then
      Suggestions = True
    Else
      Suggestions = False
    End If
    Main.DisableSugs()
    If radEnglish.Checked Then Language = "English"
    If RadSpanish.Checked Then Language = "Spanish"
    If radGerman.Checked Then Language = "German"
    If radFrench.Checked Then Language = "French"
    If radChinese.Checked Then Language = "Chinese"
    Main.Text = "Wheel of Words 2.0 " & Language
    ReadWords()
    ' Level -2 marks two-player play; if no level option is checked, Level keeps its previous
    ' value.
    If rad2Player.Checked Then Level = -2
    If radLevel1.Checked Then Level = 1
    If radLevel2.Checked Then Level = 2
    If radLevel3.Checked Then Level = 3
    If radLevel4.Checked Then Level = 4
    If radLevel5.Checked Then Level = 5
    If radEnglish.Checked Then TilesUsed = EnglishTiles
    If RadSpanish.Checked Then TilesUsed = SpanishTiles
    If radGerman.Checked Then TilesUsed = GermanTiles
    If radFrench.Checked Then TilesUsed = FrenchTiles
    If radChinese.Checked Then TilesUsed = ChineseTiles
    ' The 200 option doubles the language's tile count, so 100 becomes 200.
    If rad200.Checked Then TilesUsed += TilesUsed
    ' At level 5 both players get fixed computer names and nothing is prompted.
    If Level = 5 Then
      Name1 = "Computer 4a"
      Name2 = "Computer 4b"
    End If
    If Level <> 5 Then
      ' The prompt repeats until the name has 1 to 10 characters; longer input is cut to 10, so
      ' only empty input, such as from Cancel, repeats it.
      Do
        Name1 = InputBox("Enter name of Player 1: " & Chr(13) & Chr(10) & _
        "(1 to 10 characters)", "Player 1", "PLAYER 1").ToUpper
        If Name1.Length > 10 Then Name1 = Name1.Substring(0, 10)
      Loop Until Name1.Length >= 1 And Name1.Length <= 10
      ' Levels 1 to 4 name the opponent after the level, for example "Computer 3"; level -2
      ' prompts for a second human name instead.
      If Level >= 1 And Level <= 4 Then
        Name2 = "Computer " & Level.ToString
      Else
        Do
          Name2 = InputBox("Enter name of Player 2: " & Chr(13) & Chr(10) & _
          "(1 to 10 characters)", "Player 2", "PLAYER 2").ToUpper
          If Name2.Length > 10 Then Name2 = Name2.Substring(0, 10)
        Loop Until Name2.Length >= 1 And Name2.Length <= 10
      End If
    End If
    Randomize()
    GameOver = False
    Pass = 0
    Started = True
    Main.ClearRacks()
    Main.ResetBoard()
    Main.MakeBoard()
    ' The four score cells for both players start at zero before Main redisplays them.
    Scores(1, 1) = 0
    Scores(2, 1) = 0
    Scores(1, 2) = 0
    Scores(2, 2) = 0
    Main.UpdateScores()
    CurLet = 0
    Player = 1
    Main.ChangeColor()
    StartCol = 1
    CurRow = 0
    CurCol = 0
    CurScore = 0
    StartDirection = 0
    SavedName = ""
    Turn = 1
    Main.butPlus8.Enabled = True
    Main.butPlus2.Enabled = True
    Main.butMinus8.Enabled = True
    Main.butMinus2.Enabled = True
    Changed = False
    Main.InitRacks()
    ' At level 5 the human controls except Play are disabled, and PressEnter starts the
    ' computer-only game; otherwise player 1's turn begins.
    If Level = 5 Then
      Player = 1
      Main.butExchange.Enabled = False
      Main.butPass.Enabled = False
      Main.butShuffle.Enabled = False
      Main.butTakeBack.Enabled = False
      Main.butPlay.Enabled = True
      Main.DrawRack(True)
      Main.DrawBoard(True)
      Main.PressEnter()
    Else
      Main.PlayerPlay(1)
    End If
    Main.Timer1.Enabled = True
    Main.TimerRack.Enabled = True
    ' Closing here raises FormClosed, which shows Main.
    Me.Close()
  End Sub

  Private Sub Menu1_FormClosed(ByVal sender As Object, _
  ByVal e As System.Windows.Forms.FormClosedEventArgs) _
  Handles Me.FormClosed
    Main.Show()
  End Sub

  Private Sub Menu1_Load(ByVal sender As System.Object, _
  ByVal e As System.EventArgs) Handles MyBase.Load
    ' OneThere becomes True if any of the five word files exists.
    OneThere = False
    FName = Application.StartupPath & "\Words\English.txt"
    fInfo = My.Computer.FileSystem.GetFileInfo(FName)
    If fInfo.Exists Then
      OneThere = True
      radEnglish.Enabled = True
    Else
      radEnglish.Enabled = False
    End If
    FName = Application.StartupPath & "\Words\Spanish.txt"
    fInfo = My.Computer.FileSystem.GetFileInfo(FName)
    If fInfo.Exists Then
      OneThere = True
      RadSpanish.Enabled = True
    Else
      RadSpanish.Enabled = False
    End If
    FName = Application.StartupPath & "\Words\German.txt"
    fInfo = My.Computer.FileSystem.GetFileInfo(FName)
    If fInfo.Exists = True Then
      OneThere = True
      radGerman.Enabled = True
    Else
      radGerman.Enabled = False
    End If
    FName = Application.StartupPath & "\Words\French.txt"
    fInfo = My.Computer.FileSystem.GetFileInfo(FName)
    If fInfo.Exists Then
      OneThere = True
      radFrench.Enabled = True
    Else
      radFrench.Enabled = False
    End If
    FName = Application.StartupPath & "\Words\Chinese.txt"
    fInfo = My.Computer.FileSystem.GetFileInfo(FName)
    If fInfo.Exists Then
      OneThere = True
      radChinese.Enabled = True
    Else
      radChinese.Enabled = False
    End If
    ' With no word file at all, the form closes and Main is shown without a new game.
    If OneThere = False Then
      Me.Close()
    End If
    ' When English is unavailable, the first available language in the order Spanish, German,
    ' French, Chinese is checked; when English is available, nothing is selected here.
    If radEnglish.Enabled = False Then
      If RadSpanish.Enabled = False Then
        If radGerman.Enabled = False Then
          If radFrench.Enabled = False Then
            radChinese.Checked = True
          Else
            radFrench.Checked = True
          End If
        Else
          radGerman.Checked = True
        End If
      Else
        RadSpanish.Checked = True
      End If
    End If
  End Sub

  Private Sub butCancel_Click(ByVal sender As System.Object, _
  ByVal e As System.EventArgs) Handles butCancel.Click
    ' Timer1 is re-enabled only if a game was already started, so Cancel resumes that game.
    If Started = True Then Main.Timer1.Enabled = True
    Me.Close()
  End Sub
End Class
