' Resets and restores a word-game board of 11 rings with 80 columns each, and routes the form's
' menu, key, timer and mouse events to play actions. ResetBoard empties the C1–C11 cell arrays,
' then marks some cells as playable and gives some of them a VAL code. OpenFile (text) and
' OpenFileOld (binary) load a saved game into Board, PlayerTiles, the scores and the settings.
' Both then recount the bag, enable the controls and start play through either PressEnter or
' PlayerPlay, depending on Level. The rotation handlers move StartCol around the ring and enable
' Timer1, whose tick does the redraw, and picBoard_MouseClick turns a click's distance and angle
' into a ring and a column under the current StartCol.
Option Strict On

Imports System.Drawing.Text
Imports System.IO
Imports System.Threading
Imports System.Math

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Works in two passes: first every index 0–80 of each array is blanked, then stepped loops
    ''' mark playable cells by setting LETT to a single space. The step halves toward the later
    ''' arrays. C1 gets 5 cells (1, 17, 33, 49, 65), C2 gets 10, C3–C5 get 20 each, C6–C10 get 40
    ''' each, and C11 has all 81 entries set to a space by its first loop.
    ''' </summary>
    Public Sub ResetBoard()
        'initializes board
      For I As Integer = 0 To 80
            C1(I).LETT = ""
            C1(I).VAL = "NO"
            C1(I).PTS = 0
            C1(I).USED = False
            C1(I).PLAYER = 0
        Next I

        For I As Integer = 0 To 80
            C2(I).LETT = ""
            C2(I).VAL = "NO"
            C2(I).PTS = 0
            C2(I).USED = False
            C2(I).PLAYER = 0
        Next I

        For I As Integer = 0 To 80
            C3(I).LETT = ""
            C3(I).VAL = "NO"
            C3(I).PTS = 0
            C3(I).USED = False
            C3(I).PLAYER = 0
        Next I

        For I As Integer = 0 To 80
            C4(I).LETT = ""
            C4(I).VAL = "NO"
            C4(I).PTS = 0
            C4(I).USED = False
            C4(I).PLAYER = 0
        Next I

        For I As Integer = 0 To 80
            C5(I).LETT = ""
            C5(I).VAL = "NO"
            C5(I).PTS = 0
            C5(I).USED = False
            C5(I).PLAYER = 0
        Next I

        For I As Integer = 0 To 80
            C6(I).LETT = ""
            C6(I).VAL = "NO"
            C6(I).PTS = 0
            C6(I).USED = False
            C6(I).PLAYER = 0
        Next I

        For I As Integer = 0 To 80
            C7(I).LETT = ""
            C7(I).VAL = "NO"
            C7(I).PTS = 0
            C7(I).USED = False
            C7(I).PLAYER = 0
        Next I

        For I As Integer = 0 To 80
            C8(I).LETT = ""
            C8(I).VAL = "NO"
            C8(I).PTS = 0
            C8(I).USED = False
            C8(I).PLAYER = 0
        Next I

        For I As Integer = 0 To 80
            C9(I).LETT = ""
            C9(I).VAL = "NO"
            C9(I).PTS = 0
            C9(I).USED = False
            C9(I).PLAYER = 0
        Next I

        For I As Integer = 0 To 80
            C10(I).LETT = ""
            C10(I).VAL = "NO"
            C10(I).PTS = 0
            C10(I).USED = False
            C10(I).PLAYER = 0
        Next I

        ' C11 differs from the others here: every index, including 0, starts as a space, so no
        ' later stepped loop sets its LETT.
        For I As Integer = 0 To 80
            C11(I).LETT = " "
            C11(I).VAL = "NO"
            C11(I).PTS = 0
            C11(I).USED = False
            C11(I).PLAYER = 0
        Next I

        ' Index 0 of C1–C10 is never reached by a stepped loop, so it keeps an empty LETT.
        For I As Integer = 1 To 80 Step 16
            C1(I).LETT = " "
            C1(I).VAL = "DL"
        Next I

        For I As Integer = 1 To 80 Step 8
            C2(I).LETT = " "
        Next I

        For I As Integer = 1 To 80 Step 4
            C3(I).LETT = " "
        Next I

        For I As Integer = 1 To 80 Step 4
            C4(I).LETT = " "
        Next I

        For I As Integer = 1 To 80 Step 4
            C5(I).LETT = " "
        Next I

        For I As Integer = 1 To 80 Step 2
            C6(I).LETT = " "
        Next I

        For I As Integer = 1 To 80 Step 2
            C7(I).LETT = " "
        Next I

        For I As Integer = 1 To 80 Step 2
            C8(I).LETT = " "
        Next I

        For I As Integer = 1 To 80 Step 2
            C9(I).LETT = " "
        Next I

        For I As Integer = 1 To 80 Step 2
            C10(I).LETT = " "
        Next I

        ' The VAL patterns repeat every 16 columns, so each code appears 5 times around a ring;
        ' for example C3 gets "TL" at 13, 29, 45, 61 and 77. Every start index below agrees with
        ' its array's playable step (13 mod 4 = 1 for C3), so codes land only on cells marked with
        ' a space. No two loops for the same array write the same index, so their order does not
        ' matter.
        For I As Integer = 13 To 80 Step 16
            C3(I).VAL = "TL"
        Next I

        For I As Integer = 1 To 80 Step 16
            C4(I).VAL = "DL"
        Next I

        For I As Integer = 9 To 80 Step 16
            C4(I).VAL = "DW"
        Next I

        For I As Integer = 5 To 80 Step 16
            C5(I).VAL = "DW"
        Next I

        For I As Integer = 3 To 80 Step 16
            C6(I).VAL = "DW"
        Next I

        For I As Integer = 9 To 80 Step 16
            C6(I).VAL = "DL"
        Next I

        For I As Integer = 13 To 80 Step 16
            C6(I).VAL = "DL"
        Next I

        For I As Integer = 1 To 80 Step 16
            C7(I).VAL = "DW"
        Next I

        For I As Integer = 7 To 80 Step 16
            C7(I).VAL = "DL"
        Next I

        For I As Integer = 11 To 80 Step 16
            C7(I).VAL = "DL"
        Next I

        For I As Integer = 9 To 80 Step 16
            C8(I).VAL = "TL"
        Next I

        For I As Integer = 5 To 80 Step 16
            C8(I).VAL = "DL"
        Next I

        For I As Integer = 15 To 80 Step 16
            C8(I).VAL = "DW"
        Next I

        For I As Integer = 3 To 80 Step 16
            C9(I).VAL = "TL"
        Next I

        For I As Integer = 7 To 80 Step 16
            C9(I).VAL = "DL"
        Next I

        For I As Integer = 13 To 80 Step 16
            C9(I).VAL = "DW"
        Next I

        For I As Integer = 5 To 80 Step 16
            C10(I).VAL = "DL"
        Next I

        For I As Integer = 1 To 80 Step 16
            C10(I).VAL = "DL"
        Next I

        For I As Integer = 11 To 80 Step 16
            C10(I).VAL = "TW"
        Next I

        For I As Integer = 2 To 80 Step 16
            C11(I).VAL = "TW"
        Next I

        For I As Integer = 9 To 80 Step 16
            C11(I).VAL = "DW"
        Next I

        For I As Integer = 6 To 80 Step 16
            C11(I).VAL = "DL"
        Next I

        For I As Integer = 12 To 80 Step 16
            C11(I).VAL = "DL"
        Next I

        For I As Integer = 15 To 80 Step 16
            C11(I).VAL = "DL"
        Next I

        ' Puts the view back at rotation column 1, the same value OpenFile and OpenFileOld use
        ' after a load.
        StartCol = 1
    End Sub


    ''' <summary>
    ''' Timer1 is a one-shot redraw: handlers enable it, and the first tick draws once a game has
    ''' started, then turns the timer off.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        'times out after re-position
        If Started Then DrawBoard(True)
        Timer1.Enabled = False
    End Sub

    Private Sub NewTSI_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewTSI.Click
        'starts a new game
        Menu1.Show()
    End Sub

    Private Sub ExitTSI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitTSI.Click
        'exits the game
        Me.Close()
    End Sub

    ''' <summary>
    ''' StartCol stays within 1–80 by wrapping. For example, 76 + 8 = 84 becomes 4. At 4.5 degrees
    ''' per column, 8 columns turn the view by 36 degrees.
    ''' </summary>
    Private Sub Plus8TSI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'increases rotation by 8
        StartCol += 8
        If StartCol > 80 Then StartCol -= 80
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Wraps below 1 by adding 80. For example, 3 − 8 = −5 becomes 75.
    ''' </summary>
    Private Sub Minus8TSI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'decreases rotation by 8
        StartCol -= 8
        If StartCol < 1 Then StartCol = 80 + StartCol
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' A step of 2 columns is 9 degrees; 80 + 2 = 82 wraps to 2.
    ''' </summary>
    Private Sub Plus2TSI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'increases rotation by 2
        StartCol += 2
        If StartCol > 80 Then StartCol -= 80
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' For example, 1 − 2 = −1 becomes 79.
    ''' </summary>
    Private Sub Minus2TSI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'decreases rotation by 2
        StartCol -= 2
        If StartCol < 1 Then StartCol = 80 + StartCol
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Changed is cleared only after SaveWork returns, and Timer1 redraws the board afterwards.
    ''' </summary>
    Private Sub SaveTSI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'save work
        SaveWork()
        Timer1.Enabled = True
        Changed = False
    End Sub

    Private Sub TakeBackTSI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'takes back tiles played
        TakeBack(True, True)
    End Sub

    Private Sub PlayTSI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'plays the word
        Play()
    End Sub

    Private Sub PassTSI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'passes the turn
        PassTurn()
    End Sub

    Private Sub ExchangeTSI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'exchanges letters
        ExchangeLetters()
    End Sub

    Private Sub OpenTSI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub ShuffleTSI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Enabled before Shuffle runs, so the redraw happens after the shuffle has finished.
        Timer1.Enabled = True
        Shuffle()
    End Sub

   ''' <summary>
   ''' Reads Game.txt under the Scores folder, one value per line. The board takes 11 × 80 cells × 5
   ''' lines = 4400 lines, the racks take 2 players × 8 slots × 2 lines = 32 lines, and the game
   ''' fields follow. It returns False if the file cannot be opened, is empty, ends right after the
   ''' board, or holds a line that fails to convert. A missing line reads as Nothing, which
   ''' Convert.ToInt32 and Convert.ToBoolean turn into 0 and False.
   ''' </summary>
   Public Function OpenFile() As Boolean
        Dim OurStream As StreamReader
        Dim E As Exception
        ' Success is the default; each failure path below sets False and leaves before the form is
        ' updated.
        OpenFile = True
        Try
            ' FileName is a form field, so the path chosen here stays visible to other methods.
            FileName = Application.StartupPath & "\Scores\Game.txt"
            OurStream = New StreamReader(FileName)
        Catch E
            OpenFile = False
            Exit Function
        End Try
        Try
            ' An empty file is rejected before Board is overwritten.
            If OurStream.EndOfStream Then
                OpenFile = False
                OurStream.Close()
                Exit Function
            End If
            ' Rings 1–11 and columns 1–80 are read, so index 0 is never loaded. Each cell's five
            ' lines must come in the order LETT, PTS, USED, VAL, PLAYER.
            For R As Integer = 1 To 11
                For C As Integer = 1 To 80
                    Board(R, C).LETT = OurStream.ReadLine()
                    Board(R, C).PTS = Convert.ToInt32(OurStream.ReadLine())
                    Board(R, C).USED = Convert.ToBoolean(OurStream.ReadLine())
                    Board(R, C).VAL = OurStream.ReadLine()
                    Board(R, C).PLAYER = Convert.ToInt32(OurStream.ReadLine())
                Next C
            Next R
            ' A file that stops after the board returns False, but Board already holds the loaded
            ' cells.
            If OurStream.EndOfStream Then
                OpenFile = False
                OurStream.Close()
                Exit Function
            End If
            ' Both players' racks are read in turn, with slots 0–7 and a letter line followed by a
            ' points line.
            For I As Integer = 1 To 2
                For J As Integer = 0 To 7
                    PlayerTiles(I, J).LETT = OurStream.ReadLine()
                    PlayerTiles(I, J).PTS = Convert.ToInt32(OurStream.ReadLine())
                Next J
            Next I
            TilesUsed = OurStream.ReadLine()
            Turn = Convert.ToInt32(OurStream.ReadLine())
            PlayerX = Convert.ToInt32(OurStream.ReadLine())
            Level = Convert.ToInt32(OurStream.ReadLine())
            ' Six score lines are read in a fixed order so that the fields after them stay aligned
            ' with the file.
            Scores(1, 1) = Convert.ToInt32(OurStream.ReadLine())
            Scores(2, 1) = Convert.ToInt32(OurStream.ReadLine())
            Scores(2, 1) = Convert.ToInt32(OurStream.ReadLine())
            Scores(1, 2) = Convert.ToInt32(OurStream.ReadLine())
            Scores(2, 2) = Convert.ToInt32(OurStream.ReadLine())
            Scores(2, 2) = Convert.ToInt32(OurStream.ReadLine())
            GameOver = Convert.ToBoolean(OurStream.ReadLine())
            CurCol = Convert.ToInt32(OurStream.ReadLine())
            CurRow = Convert.ToInt32(OurStream.ReadLine())
            Name1 = OurStream.ReadLine()
            Name2 = OurStream.ReadLine()
            Language = OurStream.ReadLine()
            Suggestions = Convert.ToBoolean(OurStream.ReadLine())
        Catch E
            OpenFile = False
            OurStream.Close()
            Exit Function
        End Try
        OurStream.Close()
        CurLet = 0
        ChangeColor()
        ' The player read from the file becomes the active player and is passed to PlayerPlay
        ' below.
        Player = PlayerX
        UpdateScores()
        Ct = 0
        ' TilesLeft counts the non-space characters in TilesUsed; for example, "AB C" gives 3.
        For i As Integer = 0 To TilesUsed.Length - 1
            If Not TilesUsed(i) = " " Then Ct += 1
        Next i
        TilesLeft = Ct
        DrawTiles()
        Started = True
        ' The rotation buttons become usable only once a game is loaded.
        butPlus8.Enabled = True
        butPlus2.Enabled = True
        butMinus8.Enabled = True
        butMinus2.Enabled = True
        UpdateScores()
        Changed = False
        CurScore = 0
        Me.Text = "Wheel of Words 2.0 " & Language
        ' The word list is read for both finished and unfinished games; OpenFileOld reads it only
        ' for unfinished ones.
        ReadWords()
        If Not GameOver Then
            pnlRack.Enabled = True
            DrawRack(True)
            ' At Level 5 only Play is enabled. At any other level, Pass, Exchange and Shuffle are
            ' enabled, and Play and TakeBack start disabled.
            If Level = 5 Then
                butPlay.Enabled = True
                butPass.Enabled = False
                butTakeBack.Enabled = False
                butExchange.Enabled = False
                butShuffle.Enabled = False
            End If
            If Not Level = 5 Then
                butPlay.Enabled = False
                butPass.Enabled = True
                butTakeBack.Enabled = False
                butExchange.Enabled = True
                butShuffle.Enabled = True
            End If
            ' The view and cursor are reset to rotation 1, cell 0,0 and direction 0 before the
            ' first draw, whatever the file held.
            StartCol = 1
            CurRow = 0
            CurCol = 0
            StartDirection = 0
            DrawBoard(True)
            ' Level 5 continues through PressEnter, matching Main_KeyDown, where Enter drives play
            ' at that level.
            If Level = 5 Then
                PressEnter()
            Else
                PlayerPlay(PlayerX)
            End If
        Else
            ' For a finished game, Timer2 is stopped and the rack and every action button are
            ' disabled, so only viewing and rotating remain.
            Timer2.Enabled = False
            pnlRack.Enabled = False
            butPlay.Enabled = False
            butPass.Enabled = False
            butTakeBack.Enabled = False
            butExchange.Enabled = False
            butShuffle.Enabled = False
            DrawRack(True)
            CurRow = 0
            CurCol = 0
            StartCol = 1
            DrawBoard(True)
        End If
    End Function

   ''' <summary>
   ''' Binary form of the same save. BinaryReader reads length-prefixed strings, PTS and PLAYER as
   ''' 2-byte Int16, Level and the scores as 4-byte Int32, and booleans as one byte. Player is read
   ''' directly rather than through PlayerX. A short file raises EndOfStreamException, which the
   ''' Catch reports in a message box before returning False.
   ''' </summary>
   Public Function OpenFileOld() As Boolean
        OpenFileOld = True
        Dim OurFile As FileStream = Nothing
        Try
            FileName = Application.StartupPath & "\Scores\Game SaveW.bin"
            Dim OurStream As BinaryReader
            OurFile = New FileStream(FileName, FileMode.Open, FileAccess.Read)
            OurStream = New BinaryReader(OurFile)
            For R As Integer = 1 To 11
                For C As Integer = 1 To 80
                    Board(R, C).LETT = OurStream.ReadString()
                    Board(R, C).PTS = OurStream.ReadInt16()
                    Board(R, C).USED = OurStream.ReadBoolean()
                    Board(R, C).VAL = OurStream.ReadString()
                    Board(R, C).PLAYER = OurStream.ReadInt16()
                Next C
            Next R
            For I As Integer = 1 To 2
                For J As Integer = 0 To 7
                    PlayerTiles(I, J).LETT = OurStream.ReadString()
                    PlayerTiles(I, J).PTS = OurStream.ReadInt16()
                Next J
            Next I
            TilesUsed = OurStream.ReadString()
            Turn = OurStream.ReadInt16()
            Player = OurStream.ReadInt16()
            Level = OurStream.ReadInt32()
            Scores(1, 1) = OurStream.ReadInt32()
            Scores(2, 1) = OurStream.ReadInt32()
            Scores(2, 1) = OurStream.ReadInt32()
            Scores(1, 2) = OurStream.ReadInt32()
            Scores(2, 2) = OurStream.ReadInt32()
            Scores(2, 2) = OurStream.ReadInt32()
            GameOver = OurStream.ReadBoolean()
            CurCol = OurStream.ReadInt16()
            CurRow = OurStream.ReadInt16()
            Name1 = OurStream.ReadString()
            Name2 = OurStream.ReadString()
            Language = OurStream.ReadString()
            Suggestions = OurStream.ReadBoolean()
            ' The reader is closed before the FileStream; the normal path needs both closed before
            ' returning.
            OurStream.Close()
            OurFile.Close()
        Catch E As Exception
            OpenFileOld = False
            ' A file that fails part way is closed as well, so it is not left locked.
            If OurFile IsNot Nothing Then OurFile.Close()
            ' The exception text is shown to the user, and the board is neither redrawn nor
            ' enabled.
            MsgBox(E.Message)
            Exit Function
        End Try
        CurLet = 0
        ChangeColor()
        UpdateScores()
        Ct = 0
        For i As Integer = 0 To TilesUsed.Length - 1
            If Not TilesUsed(i) = " " Then Ct += 1
        Next i
        TilesLeft = Ct
        DrawTiles()
        Started = True
        butPlus8.Enabled = True
        butPlus2.Enabled = True
        butMinus8.Enabled = True
        butMinus2.Enabled = True
        UpdateScores()
        Changed = False
        CurScore = 0
        Me.Text = "Wheel of Words 2.0 " & Language
        ' The bag read from the file is kept; only a file that holds none gets a full starting set.
        If TilesUsed = "" Then
            ' English is the starting value, so a Language value not listed below keeps the
            ' English set.
            TilesUsed = EnglishTiles
            If Language = "English" Then TilesUsed = EnglishTiles
            If Language = "Spanish" Then TilesUsed = SpanishTiles
            If Language = "German" Then TilesUsed = GermanTiles
            If Language = "French" Then TilesUsed = FrenchTiles
            If Language = "Chinese" Then TilesUsed = ChineseTiles
        End If
        ' Here the word list is loaded only for a game that can still be played.
        If Not GameOver Then
            ReadWords()
            pnlRack.Enabled = True
            DrawRack(True)
            If Level = 5 Then
                butPlay.Enabled = True
                butPass.Enabled = False
                butTakeBack.Enabled = False
                butExchange.Enabled = False
                butShuffle.Enabled = False
            End If
            If Not Level = 5 Then
                butPlay.Enabled = False
                butPass.Enabled = True
                butTakeBack.Enabled = False
                butExchange.Enabled = True
                butShuffle.Enabled = True
            End If
            StartCol = 1
            CurRow = 0
            CurCol = 0
            StartDirection = 0
            DrawBoard(True)
            If Level = 5 Then
                PressEnter()
            Else
                PlayerPlay(Player)
            End If
        Else
            Timer2.Enabled = False
            pnlRack.Enabled = False
            butPlay.Enabled = False
            butPass.Enabled = False
            butTakeBack.Enabled = False
            butExchange.Enabled = False
            butShuffle.Enabled = False
            DrawRack(True)
            CurRow = 0
            CurCol = 0
            StartCol = 1
            DrawBoard(True)
        End If
    End Function

    Private Sub ViewTSI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'views the files with current highscores
        Records.Show()
    End Sub

    Private Sub Main_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        'saves data before game is closed
        If Started Then SaveWork()
    End Sub

    ''' <summary>
    ''' Enter advances play only at Level 5 in an unfinished game. Escape closes the form, which
    ''' raises FormClosing and so saves a started game.
    ''' </summary>
    Private Sub Main_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'sends key input to specific function based on key.
        If e.KeyData = Keys.Enter And Level = 5 And Not GameOver Then
            PlayerPlay(Player)
        End If
        If e.KeyData = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    Private Sub Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'initializations, called when game is started.
        Started = False
        ' Started is False until a game is loaded or begun, so the Timer1 redraws and the save on
        ' closing are skipped until then.
        timeStart.Enabled = True
    End Sub

    Private Sub FileToolStripMenuItem_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FileToolStripMenuItem.DropDownClosed
        ' Closing a menu schedules one redraw through Timer1, but only during a game.
        If Started Then Timer1.Enabled = True
    End Sub

    Private Sub RotateToolStripMenuItem_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Started Then Timer1.Enabled = True
    End Sub

    Private Sub RackToolStripMenuItem_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Started Then Timer1.Enabled = True
    End Sub

    Private Sub RecordsToolStripMenuItem_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'unused
        If Started Then Timer1.Enabled = True
    End Sub

    Private Sub HelpTSMI_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HelpTSMI.DropDownClosed
        'resets board when help menu item is closed.
        If Started Then Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Treats the board as a half disc centred at pixel (380, 20), with rings 35 pixels apart and
    ''' columns 4.5 degrees apart, offset by StartCol. Clicks are ignored once the game is over and
    ''' at Level 5. Worked example with StartCol 1: a click at (415, 55) is 49.5 pixels from the
    ''' centre, so 1.41 + 0.5 rounds down to ring 1, and its angle of 45 degrees gives 45 / 4.5 = 10
    ''' columns, so Col1 = 11.
    ''' </summary>
    Private Sub picBoard_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        'reads mouse clicks on the board to place letters
        If GameOver Then Exit Sub
        If Level = 5 Then Exit Sub
        ' Adding 0.5 before Int rounds to the nearest ring; for example, 105 pixels gives 3.5 and
        ' Int gives 3. The result is then clamped to 1–11.
        Row1 = CInt(Int(Math.Sqrt((e.Y - 20) ^ 2 + (e.X - 380) ^ 2) / 35 + 0.5))
        If Row1 < 1 Then Row1 = 1
        If Row1 > 11 Then Row1 = 11
        ' At or above the centre line the arctangent would divide by zero or flip sign, so the
        ' angle is pinned to −90 or 90 by side.
        If e.Y <= 20 Then
            If e.X < 380 Then
                Angle = -90
            Else
                Angle = 90
            End If
        Else
            Angle = Math.Atan((e.X - 380) / (e.Y - 20)) * 180 / Math.PI
        End If
        Dim NumR As Integer
        Select Case Row1
            Case Is = 1
                NumR = 16
            Case Is = 2
                NumR = 8
            Case Is = 3, 4, 5
                NumR = 4
            Case Is = 6, 7, 8, 9, 10
                NumR = 2
            Case Is = 11
                NumR = 1
        End Select
        ' Int floors negative values, so −45 degrees gives −10 + 0.5 = −9.5, which becomes −10.
        ' With StartCol 1 that is −9, and the wrap below turns it into 71.
        Col1 = CInt(StartCol + Int(Angle / 4.5 + 0.5))
        If Col1 < 1 Then Col1 += 80
        If Col1 > 80 Then Col1 -= 80
        FCol = Col1
        ' Scans left, then right, with wraparound, for the nearest cell whose LETT is not empty.
        ' This relies on the ring holding at least one such cell.
        Do While Board(Row1, FCol).LETT = ""
            FCol -= 1
            If FCol < 1 Then FCol += 80
        Loop
        LCol = Col1
        Do While Board(Row1, LCol).LETT = ""
            LCol += 1
            If LCol > 80 Then LCol -= 80
        Loop
        ' Unwraps the ring so that FCol ≤ Col1 ≤ LCol before distances are compared.
        If FCol > LCol Then LCol += 80
        If FCol > Col1 Then Col1 += 80
        ' The closer side wins, and ties go to FCol. For example, on ring 1 with cells at 1 and
        ' 17, a click at 10 gives distances of 9 and 7, so it snaps to 17.
        If Math.Abs(FCol - Col1) > Math.Abs(LCol - Col1) Then
            Col1 = LCol
        Else
            Col1 = FCol
        End If
        If Col1 < 1 Then Col1 += 80
        If Col1 > 80 Then Col1 -= 80
        ' On the first turn, every click is forced to column 1 of the chosen ring.
        If Turn = 1 Then Col1 = 1
        ' Clicking a cell that is already used only redraws and keeps the current selection.
        If Board(Row1, Col1).USED Then GoTo 40
        ' Pending tiles are taken back before the cursor moves elsewhere.
        If butTakeBack.Enabled Then TakeBack(True, True)
        LastCurCol = CurCol
        LastCurRow = CurRow
        CurRow = Row1
        CurCol = Col1
        ' A new cell starts at direction 1, or 2 on the first turn. Clicking the same cell again
        ' cycles the direction 0 → 1 → 2 → 0, and on the first turn 1 is skipped, giving 2 → 0 →
        ' 2.
        If CurCol <> LastCurCol Or CurRow <> LastCurRow Then
            StartDirection = 1
            If Turn = 1 Then StartDirection = 2
        End If
        If CurCol = LastCurCol And CurRow = LastCurRow Then
            StartDirection += 1
            If Turn = 1 And StartDirection = 1 Then StartDirection = 2
            If StartDirection > 2 Then StartDirection = 0
        End If
        ' The count of placed letters restarts whenever a cell is chosen.
        NumLets = 0
        DrawBoard(False)
40:     DrawBoard(False)
    End Sub

End Class
