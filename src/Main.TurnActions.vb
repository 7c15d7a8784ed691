' Handles the turn-level actions of a two-player tile game on a WinForms form: passing, exchanging
' rack tiles with the bag, taking back tiles placed this turn, ending the game, and painting the
' rack, score boxes and status messages. All methods work through class-level state shared with
' the rest of Main. PlayerTiles holds each player's seven rack slots. TilesUsed is the bag as a
' fixed-length string in which a drawn tile is overwritten by a space. Player is 1 or 2 and is
' toggled with 3 - Player. Passing and exchanging bump Pass, switch Player, recolour the score
' boxes and call PlayerPlay for the next player, and PassTurn ends the game through FinishGame
' once Pass reaches 4.
Imports System.IO

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Asks for confirmation; on Yes it counts a pass and either ends the game or hands the turn to
    ''' the other player.
    ''' </summary>
    Public Sub PassTurn()
        Response = MsgBox("Are you sure you want to pass your turn?", MsgBoxStyle.YesNo)

        If Response = vbYes Then

            NumLets = 0

            Pass += 1

            'game over
            If Pass >= 4 Then

                FinishGame(False)

            Else

                ' Column 2 of Scores is the last-play figure shown by UpdateScores and column 1
                ' the running total, so a pass shows as a last play of 0.
                Scores(Player, 2) = 0

                UpdateScores()

                ' 3 - Player toggles between 1 and 2.
                Player = 3 - Player

                ChangeColor()

                Changed = True

                PlayerPlay(Player)

            End If

        End If

    End Sub

    ''' <summary>
    ''' Returns the typed letters from the current player's rack to the bag, fills every empty rack
    ''' slot with random bag tiles, and passes the turn. All returns happen before any draws, so a
    ''' returned tile can be drawn straight back. Letters not on the rack are ignored. A repeated
    ''' letter such as "ee" returns two E tiles, because each matched slot is blanked before the
    ''' next search.
    ''' </summary>
    Public Sub ExchangeLetters()

        Dim i, k As Integer

        String1 = InputBox("Type the letters you want to exchange." + vbCrLf + "For example: eeit", "Exchange", "").ToUpper()

        If String1 <> "" Then

            For i = 0 To String1.Length - 1

                String2 = String1.Chars(i)

                For k = 1 To 7

                    ' Only the first matching slot is used; setting k to 8 ends this inner loop
                    ' after the match.
                    If String2 = PlayerTiles(Player, k).LETT Then

                        ' Finds the first space in the bag string, a slot freed by an earlier
                        ' draw, and writes the returned letter there so the string keeps its
                        ' length.
                        I2 = 0

                        While TilesUsed(I2) <> " "
                            I2 += 1
                        End While

                        String3 = ""

                        If k <> 0 Then String3 += TilesUsed.Substring(0, I2)

                        String3 += PlayerTiles(Player, k).LETT

                        If k <> TilesUsed.Length - 1 Then String3 += TilesUsed.Substring(I2 + 1)

                        TilesUsed = String3

                        PlayerTiles(Player, k).LETT = " "

                        k = 8

                    End If

                Next

            Next

            ' Refills every slot holding a space, including ones that were empty before the
            ' exchange.
            For k = 1 To 7

                If PlayerTiles(Player, k).LETT = " " Then

                    ' find first letter
                    J = TilesUsed.Length

                    ' Picks a random start index J in 0 to Length - 1, retrying if the result
                    ' equals Length.
                    While J = TilesUsed.Length

                        J = Convert.ToInt32(Int(Rnd() * TilesUsed.Length))

                    End While

                    Ct = 0

                    ' Scans forward from J, wrapping to 0, for a non-space tile; Length + 1 steps
                    ' without one means the bag is empty.
                    While TilesUsed(J) = " " And Ct < TilesUsed.Length + 1

                        J += 1

                        If J > TilesUsed.Length - 1 Then J = 0

                        Ct += 1

                    End While

                    If Ct >= TilesUsed.Length + 1 Then

                        MsgBox("There are no more letters.")

                        Timer1.Enabled = True

                    Else

                        PlayerTiles(Player, k).LETT = TilesUsed.Chars(J)

                        ' Each test runs on its own, so the point value comes from the last of
                        ' these sets that contains the letter.
                        If Pts0.Contains(TilesUsed.Chars(J)) Then PlayerTiles(Player, k).PTS = 0
                        If Pts1.Contains(TilesUsed.Chars(J)) Then PlayerTiles(Player, k).PTS = 1
                        If Pts2.Contains(TilesUsed.Chars(J)) Then PlayerTiles(Player, k).PTS = 2
                        If Pts3.Contains(TilesUsed.Chars(J)) Then PlayerTiles(Player, k).PTS = 3
                        If Pts4.Contains(TilesUsed.Chars(J)) Then PlayerTiles(Player, k).PTS = 4
                        If Pts5.Contains(TilesUsed.Chars(J)) Then PlayerTiles(Player, k).PTS = 5
                        If Pts8.Contains(TilesUsed.Chars(J)) Then PlayerTiles(Player, k).PTS = 8
                        If Pts10.Contains(TilesUsed.Chars(J)) Then PlayerTiles(Player, k).PTS = 10

                        ' Overwrites the drawn tile with a space rather than removing it, so
                        ' indexes and the bag's length stay fixed.
                        String3 = ""

                        If J <> 0 Then String3 += TilesUsed.Substring(0, J)

                        String3 += " "

                        If J <> TilesUsed.Length - 1 Then String3 += TilesUsed.Substring(J + 1)

                        TilesUsed = String3

                    End If

                End If

            Next

            ' An exchange counts toward the pass total before the next player's turn.
            Pass += 1

            Player = 3 - Player

            ChangeColor()

            NumLets = 0

            PlayerPlay(Player)

        End If

    End Sub

    ''' <summary>
    ''' Fills each player's box with two 18-character lines: the name with the total right-aligned,
    ''' then "Last Play" with the last-play score right-aligned. For example, the name "Ann" with a
    ''' total of 125 gets 18 - 3 - 3 = 12 spaces, and a last play of 12 gets 9 - 2 = 7 spaces after
    ''' the 9-character label. A name that is too long makes the count negative, so the loop runs
    ''' zero times and the line runs past 18 characters.
    ''' </summary>
    Public Sub UpdateScores()

        Dim j As Integer

        String1 = ""

        String1 = Name1

        For j = 1 To 18 - Name1.Length - Scores(1, 1).ToString.Length

            String1 += " "

        Next

        String1 += Scores(1, 1).ToString() & vbCrLf

        String1 += "Last Play"

        For j = 1 To 9 - Scores(1, 2).ToString.Length

            String1 += " "

        Next

        String1 += Scores(1, 2).ToString()

        txtPlayer1.Text = String1

        String1 = ""

        String1 = Name2

        For j = 1 To 18 - Name2.Length - Scores(2, 1).ToString.Length

            String1 += " "

        Next

        String1 += Scores(2, 1).ToString() & vbCrLf

        String1 += "Last Play"

        For j = 1 To 9 - Scores(2, 2).ToString.Length

            String1 += " "

        Next

        String1 += Scores(2, 2).ToString()

        txtPlayer2.Text = String1

        txtPlayer1.DeselectAll()
        txtPlayer2.DeselectAll()

    End Sub

    ''' <summary>
    ''' Repaints the 272x36 rack panel white with a baseline at y = 31 and, when DrawTiles is True,
    ''' draws each non-empty slot as a circle in the current player's colour. Slot i sits at x = 15
    ''' + 36*(i - 1), so slot 1 is at 15 and slot 7 at 231, ending at 257 with its 26-pixel circle.
    ''' With DrawTiles False the rack is only cleared.
    ''' </summary>
    Public Sub DrawRack(ByVal DrawTiles As Boolean)

        Dim i As Integer

        ' Disposes the previous Graphics before creating a new one, so that object is released
        ' before the reference is overwritten.
        If GraphOb2 IsNot Nothing Then GraphOb2.Dispose()
        GraphOb2 = pnlRack.CreateGraphics()

        Rect1.X = 0
        Rect1.Y = 0
        Rect1.Width = 272
        Rect1.Height = 36

        GraphOb2.FillRectangle(Brushes.White, Rect1)
        GraphOb2.DrawLine(Pens.Black, 0, 31, 272, 31)

        If DrawTiles Then

            For i = 1 To 7

                XX = 15 + 36 * (i - 1)

                If PlayerTiles(Player, i).LETT <> " " Then

                    If Player = 1 Then
                        GraphOb2.FillEllipse(BrushTI1, XX, 5, 26, 26)
                    Else
                        GraphOb2.FillEllipse(BrushTI2, XX, 5, 26, 26)
                    End If

                    GraphOb2.DrawString(PlayerTiles(Player, i).LETT, Font1, Brushes.Black, XX - 10 + 13, 8)

                    GraphOb2.DrawString(PlayerTiles(Player, i).PTS.ToString, Font2, Brushes.Black, XX + 13, 18)

                    GraphOb2.DrawEllipse(Pens.Black, XX, 5, 26, 26)

                    ' The selected slot CurLet gets two extra inner rings, which give it a thicker
                    ' outline.
                    If i = CurLet Then
                        GraphOb2.DrawEllipse(Pens.Black, XX + 1, 6, 24, 24)
                        GraphOb2.DrawEllipse(Pens.Black, XX + 2, 7, 22, 22)
                    End If

                End If

            Next

        End If

    End Sub

    ''' <summary>
    ''' Clears a 110x90 block at the right of the board and writes the end message there; PressEnter
    ''' and PleaseWait paint over the same area.
    ''' </summary>
    Public Sub DrawGameOver()

        If GraphOb1 IsNot Nothing Then GraphOb1.Dispose()
        GraphOb1 = pnlBoard.CreateGraphics()

        Rect1.X = 650
        Rect1.Y = 340
        Rect1.Width = 110
        Rect1.Height = 90

        GraphOb1.FillRectangle(BackColor1, Rect1)

        GraphOb1.DrawString("Game" & vbCrLf & "Over", Font4, Brushes.Black, 650, 340)

    End Sub

    Public Sub PressEnter()

        If GraphOb1 IsNot Nothing Then GraphOb1.Dispose()
        GraphOb1 = pnlBoard.CreateGraphics()

        Rect1.X = 643
        Rect1.Y = 330
        Rect1.Width = 117
        Rect1.Height = 110

        GraphOb1.FillRectangle(BackColor1, Rect1)

        GraphOb1.DrawString("Click" & vbCrLf & "Play to" & vbCrLf & "Continue", Font4, Brushes.Black, 650, 340)

    End Sub

    ''' <summary>
    ''' The three overlapping fills clear x 620 to 770 and y 330 to 440 before the message and the
    ''' extra line StringX are drawn.
    ''' </summary>
    Public Sub PleaseWait(ByVal StringX As String)

        If GraphOb1 IsNot Nothing Then GraphOb1.Dispose()
        GraphOb1 = pnlBoard.CreateGraphics()

        Rect1.X = 650
        Rect1.Y = 330
        Rect1.Width = 110
        Rect1.Height = 110

        GraphOb1.FillRectangle(BackColor1, Rect1)

        Rect1.X = 630
        Rect1.Y = 340
        Rect1.Width = 140
        Rect1.Height = 90

        GraphOb1.FillRectangle(BackColor1, Rect1)

        Rect1.X = 620
        Rect1.Y = 345
        Rect1.Width = 140
        Rect1.Height = 90

        GraphOb1.FillRectangle(BackColor1, Rect1)

        GraphOb1.DrawString("Please" & vbCrLf & "Wait...", Font4, Brushes.Black, 650, 353)

        GraphOb1.DrawString(StringX, Font5, Brushes.Black, 650, 368)

    End Sub

    ''' <summary>
    ''' Exchanges the whole rack: unless Level is 5 it forces Player to 2, returns each rack tile to
    ''' a random free spot in the bag, then refills all empty slots the same way ExchangeLetters
    ''' does. Unlike ExchangeLetters it neither counts a pass nor switches the player.
    ''' </summary>
    Public Sub CompExchange()

        Dim I, K As Integer

        If Level <> 5 Then Player = 2

        String1 = ""

        ' Snapshots the rack first, because slots are blanked as the loop below returns them.
        For I = 1 To 7
            String1 += PlayerTiles(Player, I).LETT
        Next

        ' old rack
        For K = 0 To String1.Length - 1

            String2 = String1.Chars(K)

            For I = 1 To 7

                If String2 = PlayerTiles(Player, I).LETT Then

                    I2 = TilesUsed.Length

                    While I2 = TilesUsed.Length

                        ' Convert.ToInt32 rounds rather than truncates, so the product can round
                        ' up to Length; the loop retries in that case.
                        I2 = Convert.ToInt32(Rnd() * TilesUsed.Length)

                    End While

                    ' Walks forward from the random index, wrapping to 0, until it reaches a free
                    ' slot.
                    While TilesUsed(I2) <> " "
                        I2 += 1
                        If I2 > TilesUsed.Length - 1 Then I2 = 0
                    End While

                    String3 = ""

                    If I <> 0 Then String3 += TilesUsed.Substring(0, I2)

                    String3 += PlayerTiles(Player, I).LETT

                    If I <> TilesUsed.Length - 1 Then String3 += TilesUsed.Substring(I2 + 1)

                    TilesUsed = String3

                    PlayerTiles(Player, I).LETT = " "

                    I = 8

                End If

            Next

        Next

        For I = 1 To 7

            If PlayerTiles(Player, I).LETT = " " Then

                ' find first letter
                J = TilesUsed.Length

                While J = TilesUsed.Length

                    J = Convert.ToInt32(Int(Rnd() * TilesUsed.Length))

                End While

                Ct = 0

                While TilesUsed(J) = " " And Ct < TilesUsed.Length + 1

                    J += 1

                    If J > TilesUsed.Length - 1 Then J = 0

                    Ct += 1

                End While

                If Ct >= TilesUsed.Length + 1 Then

                    MsgBox("There are no more letters.")

                    Timer1.Enabled = True

                Else

                    PlayerTiles(Player, I).LETT = TilesUsed.Chars(J)

                    If Pts0.Contains(TilesUsed.Chars(J)) Then PlayerTiles(Player, I).PTS = 0
                    If Pts1.Contains(TilesUsed.Chars(J)) Then PlayerTiles(Player, I).PTS = 1
                    If Pts2.Contains(TilesUsed.Chars(J)) Then PlayerTiles(Player, I).PTS = 2
                    If Pts3.Contains(TilesUsed.Chars(J)) Then PlayerTiles(Player, I).PTS = 3
                    If Pts4.Contains(TilesUsed.Chars(J)) Then PlayerTiles(Player, I).PTS = 4
                    If Pts5.Contains(TilesUsed.Chars(J)) Then PlayerTiles(Player, I).PTS = 5
                    If Pts8.Contains(TilesUsed.Chars(J)) Then PlayerTiles(Player, I).PTS = 8
                    If Pts10.Contains(TilesUsed.Chars(J)) Then PlayerTiles(Player, I).PTS = 10

                    String3 = ""

                    If J <> 0 Then String3 += TilesUsed.Substring(0, J)

                    String3 += " "

                    If J <> TilesUsed.Length - 1 Then String3 += TilesUsed.Substring(J + 1)

                    TilesUsed = String3

                End If

            End If

        Next

        ' Leaves String1 holding player 2's new rack.
        String1 = ""

        For I = 1 To 7
            String1 += PlayerTiles(2, I).LETT
        Next

    End Sub

    ''' <summary>
    ''' Sets both score boxes to fixed colours, the same whichever player is to move.
    ''' </summary>
    Public Sub ChangeColor()

        txtPlayer1.ForeColor = Color.Black
        txtPlayer2.ForeColor = Color.Black

        txtPlayer1.BackColor = Color.LightGreen
        txtPlayer2.BackColor = Color.PaleGoldenrod

    End Sub

    ''' <summary>
    ''' Appends a nine-line record per game to Scores\Scores1.txt under the application folder, and
    ''' writes nothing if the Scores folder is missing. The bag length written is the total tile
    ''' count, because drawn tiles stay in the string as spaces. A Level of -2 is written as 0.
    ''' Language must be non-empty for its first character to be taken.
    ''' </summary>
    Public Sub SaveScores()

        dirInfo = My.Computer.FileSystem.GetDirectoryInfo(Application.StartupPath + "\Scores\")

        If dirInfo.Exists = False Then Exit Sub

        FileName = Application.StartupPath + "\Scores\Scores1.txt"

        Dim SW As New StreamWriter(FileName, True)

        SW.WriteLine(Name1)
        SW.WriteLine(Scores(1, 1).ToString)
        SW.WriteLine(Name2)
        SW.WriteLine(Scores(2, 1).ToString)
        SW.WriteLine(TilesUsed.Length.ToString)
        If Level = -2 Then
            SW.WriteLine((0).ToString)
        Else
            SW.WriteLine(Level.ToString)
        End If
        SW.WriteLine(Now.ToString)
        SW.WriteLine(Language.Substring(0, 1))
        SW.WriteLine(Suggestions.ToString)

        SW.Close()

    End Sub

    ''' <summary>
    ''' Locks the play controls, shows the final score, saves it and redraws the rack. When
    ''' OutLetters is True, the points Ct left on the opponent's rack are added to Player's total
    ''' and taken from the opponent's. For example, with totals of 300 and 280 and an opponent rack
    ''' worth 5, the message shows 300 + 5 = 305 and 280 - 5 = 275, rebuilding the old totals by
    ''' undoing Ct.
    ''' </summary>
    Public Sub FinishGame(ByVal OutLetters As Boolean)

        Dim I As Integer

        CurCol = 0
        CurRow = 0

        GameOver = True

        DisableSugs()

        pnlRack.Enabled = False
        butPlay.Enabled = False
        butPass.Enabled = False
        butTakeBack.Enabled = False
        butExchange.Enabled = False
        butShuffle.Enabled = False

        butPlus2.Enabled = True
        butPlus8.Enabled = True
        butMinus2.Enabled = True
        butMinus8.Enabled = True

        ' final score
        If OutLetters = False Then

            MsgBox("Final score:" & vbCrLf & vbCrLf & Name1 & ": " & Scores(1, 1).ToString & vbCrLf & Name2 & ": " & Scores(2, 1).ToString)

        End If

        If OutLetters = True Then

            Ct = 0

            For I = 1 To 7
                If PlayerTiles(3 - Player, I).PTS <> 0 Then Ct += PlayerTiles(3 - Player, I).PTS
            Next

            Scores(Player, 1) += Ct
            Scores(3 - Player, 1) -= Ct

            ' Runs before the message so the boxes already show the adjusted totals.
            UpdateScores()

            If Player = 1 Then

                MsgBox("Final score:" & vbCrLf & vbCrLf & Name1 & ": " & Scores(1, 1) - Ct & " + " & Ct & " = " & Scores(1, 1).ToString & vbCrLf & Name2 & ": " & Scores(2, 1) + Ct & " - " & Ct & " = " & Scores(2, 1).ToString)

            End If

            If Player = 2 Then

                MsgBox("Final score:" & vbCrLf & vbCrLf & Name1 & ": " & Scores(1, 1) + Ct & " - " & Ct & " = " & Scores(1, 1).ToString & vbCrLf & Name2 & ": " & Scores(2, 1) - Ct & " + " & Ct & " = " & Scores(2, 1).ToString)

            End If

        End If

        SaveScores()

        DrawYellow = True

        DrawRack(True)

        Timer1.Enabled = True

    End Sub

    ''' <summary>
    ''' Moves each board tile whose USED flag is False back into the current player's first empty
    ''' rack slots, then clears the placement state. DrwRack redraws the rack and resets the
    ''' buttons, and DrwBoard redraws the score and enables Timer1.
    ''' </summary>
    Public Sub TakeBack(ByVal DrwBoard As Boolean, ByVal DrwRack As Boolean)

        Dim N, M As Integer

        ' check if there are any letters to take back
        LetIn = False

        ' A rack with no empty slot has placed no tile, so there is nothing to return.
        For N = 1 To 7
            If PlayerTiles(Player, N).LETT = " " Then LetIn = True
        Next

        If LetIn = False Then Exit Sub

        For N = 1 To 11

            For M = 1 To 80

                ' Both an empty string and a space mark an empty cell.
                If Board(N, M).USED = False And Board(N, M).LETT <> "" And Board(N, M).LETT <> " " Then

                    I = 1

                    While PlayerTiles(Player, I).LETT <> " "

                        I += 1

                    End While

                    ' A zero-point tile goes back as "*", dropping the letter it showed on the
                    ' board.
                    If Board(N, M).PTS = 0 Then

                        PlayerTiles(Player, I).LETT = "*"
                        PlayerTiles(Player, I).PTS = 0

                    Else

                        PlayerTiles(Player, I).LETT = Board(N, M).LETT
                        PlayerTiles(Player, I).PTS = Board(N, M).PTS

                    End If

                    Board(N, M).LETT = " "

                End If

            Next

        Next

        If DrwRack = True Then

            DrawRack(True)

            ' With the tiles back on the rack, Play and Take Back are disabled and the
            ' start-of-turn actions are enabled.
            butPlay.Enabled = False
            butPass.Enabled = True
            butTakeBack.Enabled = False
            butExchange.Enabled = True
            butShuffle.Enabled = True

        End If

        StartDirection = 0
        CurCol = 0
        CurRow = 0
        NumWords = 0
        CurScore = 0

        If DrwBoard = True Then

            DrawScore()

            Timer1.Enabled = True

        End If

    End Sub

End Class
