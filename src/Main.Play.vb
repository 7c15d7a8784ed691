' Carries out a move on a board of 11 rows by 80 columns whose columns wrap around. Play checks
' the placed words through CheckWords, marks the new board letters as used and owned by the
' current player, refills the seven-slot rack at random from the TilesUsed bag string, and adds
' the score. It then redraws the bag count and the score through DrawTiles and DrawScore, switches
' Player between 1 and 2, and passes the turn on through PlayerPlay or the timers. Shuffle
' reorders the current player's rack. The methods keep their counters and scratch values (I, J,
' Ct, String1, String2, GraphOb1) in shared class fields rather than locals, so each call
' overwrites values that another method also uses.
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Looks up each of words(1..NumWords) by binary search in Wrds(0..MaxI), which must be sorted
    ''' in the same order that the &gt; operator uses, and collects every word it does not find in
    ''' BadWords(1..NumBadWords).
    ''' </summary>
    Sub CheckWords()
        NumBadWords = 0
        For I As Integer = 1 To NumWords
            String2 = words(I)
            FirstI = 0
            LastI = MaxI
            ' The midpoint is floored, so FirstI = 0 and LastI = 9 give CurrI = 4.
            CurrI = Int((LastI + FirstI) / 2)
            Ct = 0
            Do
                PrevI = CurrI
                String1 = Wrds(CurrI)
                ' The midpoint and both bounds are all compared, so a match at either end of the
                ' range is found without narrowing to it.
                If String2 = Wrds(CurrI) Then GoTo GWasFound
                If String2 = Wrds(FirstI) Then GoTo GWasFound
                If String2 = Wrds(LastI) Then GoTo GWasFound
                String1 = Wrds(CurrI)
                If LastI = FirstI Then
                    NumBadWords = NumBadWords + 1
                    BadWords(NumBadWords) = String2
                    GoTo GWasFound
                End If
                ' The bounds move to CurrI itself, not past it, so the range can stop shrinking at
                ' two neighbours: FirstI = 4 and LastI = 5 give CurrI = 4, and a word that sorts
                ' between them leaves FirstI at 4.
                If String2 > String1 Then
                    FirstI = CurrI
                Else
                    LastI = CurrI
                End If
                CurrI = Int((LastI + FirstI) / 2)
                Ct = Ct + 1
                ' Ends a search that has stopped shrinking: after 20 passes the word counts as not
                ' found.
                If Ct > 19 Then
                    NumBadWords = NumBadWords + 1
                    BadWords(NumBadWords) = String2
                    GoTo GWasFound
                End If
            Loop
GWasFound:
        Next I
    End Sub

    Sub DrawTiles()
        ' The previous Graphics is disposed before a new one is made on the board panel, because
        ' GraphOb1 is shared with DrawScore.
        If GraphOb1 IsNot Nothing Then GraphOb1.Dispose()
        GraphOb1 = Me.pnlBoard.CreateGraphics
        ' Blanks the lower-left area with the background colour, so the old bag count does not
        ' show under the new text.
        Rect1.X = 0
        Rect1.Y = 340
        Rect1.Width = 110
        Rect1.Height = 90
        GraphOb1.FillRectangle(BackColor1, Rect1)
        Rect1.X = 0
        Rect1.Y = 380
        Rect1.Width = 150
        Rect1.Height = 50
        GraphOb1.FillRectangle(BackColor1, Rect1)
        GraphOb1.DrawString("Letters", Font4, Brushes.Black, 10, 360)
        GraphOb1.DrawString("In the bag: " & TilesLeft.ToString, Font4, Brushes.Black, 10, 390)
    End Sub

    Sub DrawScore()
        If GraphOb1 IsNot Nothing Then GraphOb1.Dispose()
        GraphOb1 = Me.pnlBoard.CreateGraphics
        ' Clears the lower-right score area before the current CurScore is drawn.
        Rect1.X = 620
        Rect1.Y = 345
        Rect1.Width = 140
        Rect1.Height = 90
        GraphOb1.FillRectangle(BackColor1, Rect1)
        GraphOb1.DrawString(CurScore.ToString, Font4, Brushes.Black, 690, 390)
        GraphOb1.DrawString("Score:", Font4, Brushes.Black, 620, 390)
    End Sub

    Sub Shuffle()
        ' Makes 20 swaps of two different rack slots of the current player, moving the letter and
        ' its points together.
        For I As Integer = 1 To 20
            J = 8
            Do While J = 8
                ' Rnd is below 1, so the value lies from 1 up to just under 8, but CInt rounds it,
                ' so 8 can come out; the loop draws again until the slot is between 1 and 7.
                J = CInt((7) * Rnd() + 1)
            Loop
            J2 = 8
            Do While J2 = 8 Or J2 = J 'might not change
                J2 = CInt((7) * Rnd() + 1)
            Loop
            String1 = PlayerTiles(Player, J).LETT
            I2 = PlayerTiles(Player, J).PTS
            PlayerTiles(Player, J).LETT = PlayerTiles(Player, J2).LETT
            PlayerTiles(Player, J).PTS = PlayerTiles(Player, J2).PTS
            PlayerTiles(Player, J2).LETT = String1
            PlayerTiles(Player, J2).PTS = I2
        Next I
        DrawRack(True)
        ' If StartDirection is 1 or 2, it is set back to 0 with the cursor at 0,0, and the board
        ' is redrawn.
        If StartDirection = 1 Or StartDirection = 2 Then
            StartDirection = 0
            CurCol = 0
            CurRow = 0
            DrawBoard(False)
        End If
    End Sub

    Sub Play()
        ' And binds tighter than Or, so this reads (levels 1 to 4 with player 2) or level 5; in
        ' those cases the score comes from Plays2(PlayI). A move scoring 0 is then dropped before
        ' anything changes.
        If Level >= 1 And Level <= 4 And Player = 2 Or Level = 5 Then CurScore = Plays2(PlayI).SCR
        If CurScore = 0 Then Exit Sub
        Changed = True
        ' Only these moves are checked against the word list. On a failure the method returns
        ' before any tile is marked as used, so the letters can still be taken back.
        If Level < 1 Or (Player = 1 And Level <> 5) Then
            CheckWords()
            If NumBadWords > 0 Then
                String1 = "The following was not found" + vbCrLf + "in the word list." + vbCrLf & vbCrLf
                For K As Integer = 1 To NumBadWords
                    String1 = String1 + BadWords(K) & vbCrLf
                Next K
                String1 = String1 + vbCrLf + "You can take back your letters."
                MsgBox(String1)
                Timer1.Enabled = True
                Exit Sub
            End If
        End If
        Pass = 0
        I = 0
        For I3 As Integer = 1 To 11
            For J1 As Integer = 1 To 80
                If Board(I3, J1).LETT <> "" And Board(I3, J1).LETT <> " " And Board(I3, J1).USED = False Then
                    Board(I3, J1).USED = True
                    I = I + 1
                    Board(I3, J1).PLAYER = Player
                End If
            Next J1
        Next I3
        For I1 As Integer = 1 To 7
            If PlayerTiles(Player, I1).LETT = " " Then
                J = TilesUsed.Length
                ' J starts equal to the length, which forces at least one draw of a random index
                ' from 0 to Length - 1.
                Do While J = TilesUsed.Length
                    J = Int(Rnd() * TilesUsed.Length)
                Loop
                Ct = 0
                ' Steps forward from J past blank positions, wrapping to 0. Ct reaching Length + 1
                ' means every position is blank and the bag is empty.
                Do While TilesUsed(J) = " " And Ct < TilesUsed.Length + 1
                    J = J + 1
                    If J > TilesUsed.Length - 1 Then J = 0
                    Ct = Ct + 1
                Loop
                If Ct >= (TilesUsed.Length + 1) Then
                    LetIn = False
                    For I2 As Integer = 1 To 7
                        If PlayerTiles(Player, I2).LETT <> " " Then LetIn = True
                    Next I2
                    ' With the bag empty and no letter left on the rack, the score is recorded and
                    ' the game ends. If letters remain, this slot just stays blank.
                    If LetIn = False Then
                        If Player = 1 Then
                            Scores(1, 1) = Scores(1, 1) + CurScore
                            Scores(1, 2) = CurScore
                        Else
                            Scores(2, 1) = Scores(2, 1) + CurScore
                            Scores(2, 2) = CurScore
                        End If
                        UpdateScores()
                        FCol = Lets(1, 2)
                        LCol = Lets(NumLets, 2)
                        If LCol < FCol Then LCol = LCol + 80
                        StartCol = Int((FCol + LCol) / 2)
                        Do While StartCol > 80
                            StartCol = StartCol - 80
                        Loop
                        If StartCol Mod 2 <> 1 Then
                            StartCol = StartCol - 1
                            If StartCol < 1 Then
                                StartCol = StartCol + 80
                            End If
                        End If
                        StartDirection = 0
                        CurCol = 0
                        CurRow = 0
                        DrawBoard(True)
                        FinishGame(True)
                        Exit Sub
                    End If
                Else
                    PlayerTiles(Player, I1).LETT = TilesUsed(J)
                    ' The tests run in order, so a letter found in more than one Pts string gets
                    ' the points of the last one.
                    If Pts0.Contains(TilesUsed(J)) Then PlayerTiles(Player, I1).PTS = 0
                    If Pts1.Contains(TilesUsed(J)) Then PlayerTiles(Player, I1).PTS = 1
                    If Pts2.Contains(TilesUsed(J)) Then PlayerTiles(Player, I1).PTS = 2
                    If Pts3.Contains(TilesUsed(J)) Then PlayerTiles(Player, I1).PTS = 3
                    If Pts4.Contains(TilesUsed(J)) Then PlayerTiles(Player, I1).PTS = 4
                    If Pts5.Contains(TilesUsed(J)) Then PlayerTiles(Player, I1).PTS = 5
                    If Pts8.Contains(TilesUsed(J)) Then PlayerTiles(Player, I1).PTS = 8
                    If Pts10.Contains(TilesUsed(J)) Then PlayerTiles(Player, I1).PTS = 10
                    ' Position J is replaced by a space rather than removed, so the length and the
                    ' other positions stay the same: "AB C" with J = 1 gives "A  C".
                    String1 = ""
                    If J <> 0 Then String1 = String1 + TilesUsed.Substring(0, J)
                    String1 = String1 + " "
                    If J <> TilesUsed.Length - 1 Then String1 = String1 + TilesUsed.Substring(J + 1)
                    TilesUsed = String1
                End If
            End If
        Next I1
        ' Scores(p, 1) holds the running total and Scores(p, 2) the last move's score.
        If Player = 1 Then
            Scores(1, 1) = Scores(1, 1) + CurScore
            Scores(1, 2) = CurScore
        Else
            Scores(2, 1) = Scores(2, 1) + CurScore
            Scores(2, 2) = CurScore
        End If
        UpdateScores()
        StartDirection = 0
        CurCol = 0
        CurRow = 0
        Ct = 0
        ' The bag count is the number of non-blank positions left in TilesUsed.
        For I3 As Integer = 0 To TilesUsed.Length - 1
            If TilesUsed(I3) <> " " Then Ct = Ct + 1
        Next I3
        TilesLeft = Ct
        DrawTiles()
        ' StartCol is the midpoint between the first and the last placed letter, wrapped round the
        ' 80 columns and forced odd: FCol = 78 and LCol = 3 give 83, then 80, then 79.
        FCol = Lets(1, 2)
        LCol = Lets(NumLets, 2)
        If LCol < FCol Then LCol = LCol + 80
        StartCol = Int((FCol + LCol) / 2)
        Do While StartCol > 80
            StartCol = StartCol - 80
        Loop
        If StartCol Mod 2 <> 1 Then
            StartCol = StartCol - 1
            If StartCol < 1 Then
                StartCol = StartCol + 80
            End If
        End If
        CurCol = 0
        CurRow = 0
        If Level <> 5 Then
            butPlay.Enabled = False
            butPass.Enabled = True
            butTakeBack.Enabled = False
            butExchange.Enabled = True
            butShuffle.Enabled = True
        End If
        If Level >= 1 And Level <= 4 Then DrawRack(True)
        CurScore = 0
        DrawScore()
        Turn = Turn + 1
        ' 3 - Player switches the player between 1 and 2.
        Player = 3 - Player
        ChangeColor()
        Me.Refresh()
        DrawYellow = True
        DrawBoard(True)
        Timer1.Enabled = True
        ' Player has already been switched here, so NumLets is cleared when the next move is the
        ' computer's (player 2 on levels 1 to 4) or when the level is 5.
        If Level >= 1 And Level <= 4 And Player = 2 Or Level = 5 Then NumLets = 0
        If Level = 5 Then DrawRack(True)
        ' On levels other than 5, the next player's turn is started directly.
        If Level <> 5 Then PlayerPlay(Player)
        TimerRack.Enabled = True
    End Sub

End Class
