' Finds and shows move suggestions, and places a stored candidate word onto the shared Board grid
' using tiles from the current player's rack. TFind_Click runs the search routines and then tests
' PlayNum. When that is nonzero it ranks the plays and, for up to ten of them, places each one
' with PlayWord, calls CalcScore2, writes a TSug button label and calls TakeBack before the next.
' PlayWord and PlayWord0 do the same work on Plays2 and Plays respectively: they write letters and
' point values into Board, empty rack slots in PlayerTiles and record the newly filled cells in
' Lets, which the optional rotation step reads.
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Handles the find button. If no plays are found it zeroes the score display and re-enables
    ''' Timer1; otherwise it labels up to ten suggestion buttons and ends with CurScore at zero and
    ''' the rack redrawn.
    ''' </summary>
    Private Sub TFind_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TFind.Click
        TakeBack(True, True)
        PlayNum = 0
        PleaseWait("")
        AllPossible()
        ' PlayNum is zeroed again after AllPossible, so the empty test below depends only on what
        ' CheckWholeWordsHorVer and the cross checks leave in it.
        PlayNum = 0
        CheckWholeWordsHorVer()
        ' The cross checks are skipped when Turn is 1, so on that turn only CheckWholeWordsHorVer
        ' can raise PlayNum.
        If Not Turn = 1 Then
            CheckCrossVert()
            CheckCrossHor()
        End If

        If PlayNum = 0 Then
            MsgBox("No Suggestions found.")
            CurScore = 0
            DrawScore()
            Timer1.Enabled = True
        Else
            TakeBack(False, True)
            ' RankPlays runs before any button is filled, and PlayNum2 as it stands afterwards
            ' decides how many of the ten TSug buttons are set; buttons past that count are not
            ' touched again after DisableSugs.
            RankPlays()
            DisableSugs()
            TFind.Enabled = True
            ' Each block places suggestion k from Plays2 without redrawing, rotating or updating
            ' the rack display. It passes the play's start cell to CalcScore2 as both corner
            ' pairs, then builds the label from Plays2(k).SCR and WDS(1) as they stand after that
            ' call; a score of 12 gives "12 : " followed by WDS(1). TakeBack(False, False) must
            ' come before the next block because PlayWord has changed Board and PlayerTiles.
            If PlayNum2 >= 1 Then
                TSug1.Enabled = True
                PlayWord(1, False, False, False)
                CalcScore2(Plays2(1).ROW, Plays2(1).COL, Plays2(1).ROW, Plays2(1).COL, Plays2(1).DIR)
                TSug1.Text = Plays2(1).SCR & " : " & WDS(1)
                TakeBack(False, False)

            End If
            ' Same sequence for the second suggestion; the ten blocks differ only in the index and
            ' the button.
            If PlayNum2 >= 2 Then
                TSug2.Enabled = True
                PlayWord(2, False, False, False)
                CalcScore2(Plays2(2).ROW, Plays2(2).COL, Plays2(2).ROW, Plays2(2).COL, Plays2(2).DIR)
                TSug2.Text = Plays2(2).SCR & " : " & WDS(1)
                TakeBack(False, False)

            End If
            If PlayNum2 >= 3 Then
                TSug3.Enabled = True
                PlayWord(3, False, False, False)
                CalcScore2(Plays2(3).ROW, Plays2(3).COL, Plays2(3).ROW, Plays2(3).COL, Plays2(3).DIR)
                TSug3.Text = Plays2(3).SCR & " : " & WDS(1)
                TakeBack(False, False)

            End If
            If PlayNum2 >= 4 Then
                TSug4.Enabled = True
                PlayWord(4, False, False, False)
                CalcScore2(Plays2(4).ROW, Plays2(4).COL, Plays2(4).ROW, Plays2(4).COL, Plays2(4).DIR)
                TSug4.Text = Plays2(4).SCR & " : " & WDS(1)
                TakeBack(False, False)

            End If
            If PlayNum2 >= 5 Then
                TSug5.Enabled = True
                PlayWord(5, False, False, False)
                CalcScore2(Plays2(5).ROW, Plays2(5).COL, Plays2(5).ROW, Plays2(5).COL, Plays2(5).DIR)
                TSug5.Text = Plays2(5).SCR & " : " & WDS(1)
                TakeBack(False, False)

            End If
            If PlayNum2 >= 6 Then
                TSug6.Enabled = True
                PlayWord(6, False, False, False)
                CalcScore2(Plays2(6).ROW, Plays2(6).COL, Plays2(6).ROW, Plays2(6).COL, Plays2(6).DIR)
                TSug6.Text = Plays2(6).SCR & " : " & WDS(1)
                TakeBack(False, False)

            End If
            If PlayNum2 >= 7 Then
                TSug7.Enabled = True
                PlayWord(7, False, False, False)
                CalcScore2(Plays2(7).ROW, Plays2(7).COL, Plays2(7).ROW, Plays2(7).COL, Plays2(7).DIR)
                TSug7.Text = Plays2(7).SCR & " : " & WDS(1)
                TakeBack(False, False)

            End If
            If PlayNum2 >= 8 Then
                TSug8.Enabled = True
                PlayWord(8, False, False, False)
                CalcScore2(Plays2(8).ROW, Plays2(8).COL, Plays2(8).ROW, Plays2(8).COL, Plays2(8).DIR)
                TSug8.Text = Plays2(8).SCR & " : " & WDS(1)
                TakeBack(False, False)

            End If
            If PlayNum2 >= 9 Then
                TSug9.Enabled = True
                PlayWord(9, False, False, False)
                CalcScore2(Plays2(9).ROW, Plays2(9).COL, Plays2(9).ROW, Plays2(9).COL, Plays2(9).DIR)
                TSug9.Text = Plays2(9).SCR & " : " & WDS(1)
                TakeBack(False, False)

            End If
            If PlayNum2 >= 10 Then
                TSug10.Enabled = True
                PlayWord(10, False, False, False)
                CalcScore2(Plays2(10).ROW, Plays2(10).COL, Plays2(10).ROW, Plays2(10).COL, Plays2(10).DIR)
                TSug10.Text = Plays2(10).SCR & " : " & WDS(1)
                TakeBack(False, False)

            End If

            ' Each PlayWord call overwrote CurScore with a suggestion's stored score, so it is
            ' reset before the score and rack are redrawn.
            CurScore = 0
            DrawScore()
            DrawRack(True)
        End If



    End Sub
    ''' <summary>
    ''' Places the play stored at Plays2(I2), sets CurScore from its stored SCR without recomputing
    ''' it, and lists the newly covered cells in Lets. Redraw repaints the board. Rotate recentres
    ''' StartCol on the placed tiles. DrawRack1 refreshes the rack and score and switches the
    ''' buttons to a pending-move state.
    ''' </summary>
    Sub PlayWord(ByVal I2 As Integer, ByVal Redraw As Boolean, ByVal Rotate As Boolean, ByVal DrawRack1 As Boolean)
        PlayI = I2
        CurScore = Plays2(PlayI).SCR
        Dim Col, Row2 As Integer
        ' Vertical plays run down consecutive rows in one column. Cells already USED are skipped,
        ' and the letter is taken at offset Row2 - ROW, so skipped cells do not shift the word.
        If Plays2(PlayI).DIR = "V" Then
            I = 0
            For Row2 = Plays2(I2).ROW To Plays2(I2).ROW + Plays2(I2).WRD.Length - 1
                If Not Board(Row2, Plays2(I2).COL).USED Then

                    String2 = Plays2(I2).WRD.Substring(Row2 - Plays2(I2).ROW, 1)
                    LetIn = False
                    ' The first rack slot holding the letter is used; if there is none, the first
                    ' slot holding "*" is used. J carries the chosen slot out of either loop.
                    For J = 1 To 7
                        If PlayerTiles(Player, J).LETT = String2 Then
                            LetIn = True
                            Exit For
                        End If
                    Next
                    If Not LetIn Then
                        J = 1
                        While Not PlayerTiles(Player, J).LETT = "*"
                            J += 1
                        End While

                    End If
                    ' The slot is emptied to a space with zero points so the same tile cannot
                    ' match a later letter of this word.
                    PlayerTiles(Player, J).LETT = " "
                    PlayerTiles(Player, J).PTS = 0
                    Col1 = Plays2(I2).COL
                    Board(Row2, Col1).LETT = String2

                    ' The point value comes from the first PtsN list containing the letter,
                    ' checked in the order 0, 1, 2, 3, 4, 5, 8, 10; a letter found in none of them
                    ' leaves the cell's PTS unchanged.
                    If Pts0.Contains(String2) Then
                        Board(Row2, Col1).PTS = 0
                    ElseIf Pts1.Contains(String2) Then
                        Board(Row2, Col1).PTS = 1
                    ElseIf Pts2.Contains(String2) Then
                        Board(Row2, Col1).PTS = 2
                    ElseIf Pts3.Contains(String2) Then
                        Board(Row2, Col1).PTS = 3
                    ElseIf Pts4.Contains(String2) Then
                        Board(Row2, Col1).PTS = 4
                    ElseIf Pts5.Contains(String2) Then
                        Board(Row2, Col1).PTS = 5
                    ElseIf Pts8.Contains(String2) Then
                        Board(Row2, Col1).PTS = 8
                    ElseIf Pts10.Contains(String2) Then
                        Board(Row2, Col1).PTS = 10

                    End If
                    I += 1
                End If
            Next
        End If
        ' Horizontal plays step through columns by Fact, which depends on the row: 16 on row 1, 8
        ' on row 2, 4 on rows 3-5, 2 on rows 6-10 and 1 on row 11. Any other row keeps whatever
        ' Fact already held.
        If Plays2(PlayI).DIR = "H" Then
            Select Case Plays2(PlayI).ROW
                Case 1
                    Fact = 16
                Case 2
                    Fact = 8
                Case 3, 4, 5
                    Fact = 4
                Case 6 To 10
                    Fact = 2
                Case 11
                    Fact = 1
            End Select
            I = 0
            ' Columns past 80 wrap back from 1. Example: on row 3 (Fact 4) with COL 78, a
            ' three-letter word visits 78, 82 and 86, which map to 78, 2 and 6.
            For Col = Plays2(I2).COL To Plays2(I2).COL + (Plays2(I2).WRD.Length - 1) * Fact Step Fact
                Col1 = Col
                While Col1 > 80
                    Col1 -= 80

                End While
                If Not Board(Plays2(I2).ROW, Col1).USED Then
                    String2 = Plays2(I2).WRD.Substring(I, 1)
                    LetIn = False
                    For J = 1 To 7
                        If PlayerTiles(Player, J).LETT = String2 Then
                            LetIn = True
                            Exit For
                        End If
                    Next
                    If Not LetIn Then
                        J = 1
                        While Not PlayerTiles(Player, J).LETT = "*"
                            J += 1
                        End While

                    End If
                    PlayerTiles(Player, J).LETT = " "
                    PlayerTiles(Player, J).PTS = 0
                    Row1 = Plays2(I2).ROW
                    Board(Row1, Col1).LETT = String2
                    If Pts0.Contains(String2) Then
                        Board(Row1, Col1).PTS = 0
                    ElseIf Pts1.Contains(String2) Then
                        Board(Row1, Col1).PTS = 1
                    ElseIf Pts2.Contains(String2) Then
                        Board(Row1, Col1).PTS = 2
                    ElseIf Pts3.Contains(String2) Then
                        Board(Row1, Col1).PTS = 3
                    ElseIf Pts4.Contains(String2) Then
                        Board(Row1, Col1).PTS = 4
                    ElseIf Pts5.Contains(String2) Then
                        Board(Row1, Col1).PTS = 5
                    ElseIf Pts8.Contains(String2) Then
                        Board(Row1, Col1).PTS = 8
                    ElseIf Pts10.Contains(String2) Then
                        Board(Row1, Col1).PTS = 10

                    End If
                End If
                I += 1
            Next
        End If
        ' A second pass walks the same cells and collects those not USED. Placement sets only LETT
        ' and PTS, so these are exactly the cells just filled, stored in word order with Lets(n,
        ' 1) as the row, Lets(n, 2) as the column and NumLets as the count.
        NumLets = 0
        If Plays2(PlayI).DIR = "H" Then
            Select Case Plays2(PlayI).ROW
                Case 1
                    Fact = 16
                Case 2
                    Fact = 8
                Case 3, 4, 5
                    Fact = 4
                Case 6 To 10
                    Fact = 2
                Case 11
                    Fact = 1
            End Select
            I = Plays2(PlayI).ROW
            For Col = Plays2(PlayI).COL To Plays2(PlayI).COL + Plays2(PlayI).WRD.Length * Fact - Fact Step Fact
                Col1 = Col
                While Col1 > 80
                    Col1 -= 80
                End While
                If Not Board(I, Col1).USED Then
                    NumLets += 1
                    Lets(NumLets, 1) = I
                    Lets(NumLets, 2) = Col1

                End If
            Next
        End If
        If Plays2(PlayI).DIR = "V" Then
            J = Plays2(PlayI).COL

            For Row2 = Plays2(PlayI).ROW To Plays2(PlayI).ROW + Plays2(PlayI).WRD.Length - 1
                If Not Board(Row2, J).USED Then
                    NumLets += 1
                    Lets(NumLets, 1) = Row2
                    Lets(NumLets, 2) = J
                End If
            Next

        End If
        ' These three are cleared on every call, whether or not Rotate is set.
        StartDirection = 0
        CurCol = 0
        CurRow = 0
        ' StartCol becomes an odd column near the middle of the placed tiles. When the last column
        ' is below the first, the span has wrapped, so 80 is added first: FCol 78 and LCol 6 give
        ' 86, a midpoint of 82, which wraps to 2 and, being even, drops to 1.
        If Rotate Then
            FCol = Lets(1, 2)
            LCol = Lets(NumLets, 2)
            If LCol < FCol Then
                LCol += 80

            End If
            ' Int floors the floating-point average, so FCol 10 and LCol 13 give 11, which is odd
            ' and kept.
            StartCol = CInt(Int((FCol + LCol) / 2))
            While StartCol > 80

                StartCol -= 80
            End While
            If Not StartCol Mod 2 = 1 Then
                StartCol -= 1
                If StartCol < 1 Then
                    StartCol += 80
                End If

            End If
        End If


        ' Redraw and DrawRack1 act independently; TFind_Click passes False for both, so its
        ' placements change nothing on screen.
        If Redraw Then DrawBoard(True)
        If DrawRack1 Then
            DrawRack(True)
            DrawScore()
            ' With a placed word pending, exchange, pass and shuffle are disabled, while take back
            ' and play are enabled.
            butExchange.Enabled = False
            butPass.Enabled = False
            butShuffle.Enabled = False
            butTakeBack.Enabled = True
            butPlay.Enabled = True
        End If

    End Sub
    ''' <summary>
    ''' Works exactly like PlayWord but reads the candidate from Plays instead of Plays2. The two
    ''' bodies match line for line, so a change to one needs the same change in the other.
    ''' </summary>
    Sub PlayWord0(ByVal I2 As Integer, ByVal Redraw As Boolean, ByVal Rotate As Boolean, ByVal DrawRack1 As Boolean)
        PlayI = I2
        CurScore = Plays(PlayI).SCR
        Dim Col, Row2 As Integer
        ' As in PlayWord, the letter offset is Row2 - ROW, so used cells in the column are skipped
        ' without shifting the word.
        If Plays(PlayI).DIR = "V" Then
            I = 0
            For Row2 = Plays(I2).ROW To Plays(I2).ROW + Plays(I2).WRD.Length - 1
                If Not Board(Row2, Plays(I2).COL).USED Then

                    String2 = Plays(I2).WRD.Substring(Row2 - Plays(I2).ROW, 1)
                    LetIn = False
                    For J = 1 To 7
                        If PlayerTiles(Player, J).LETT = String2 Then
                            LetIn = True
                            Exit For
                        End If
                    Next
                    If Not LetIn Then
                        J = 1
                        While Not PlayerTiles(Player, J).LETT = "*"
                            J += 1
                        End While

                    End If
                    PlayerTiles(Player, J).LETT = " "
                    PlayerTiles(Player, J).PTS = 0
                    Col1 = Plays(I2).COL
                    Board(Row2, Col1).LETT = String2

                    If Pts0.Contains(String2) Then
                        Board(Row2, Col1).PTS = 0
                    ElseIf Pts1.Contains(String2) Then
                        Board(Row2, Col1).PTS = 1
                    ElseIf Pts2.Contains(String2) Then
                        Board(Row2, Col1).PTS = 2
                    ElseIf Pts3.Contains(String2) Then
                        Board(Row2, Col1).PTS = 3
                    ElseIf Pts4.Contains(String2) Then
                        Board(Row2, Col1).PTS = 4
                    ElseIf Pts5.Contains(String2) Then
                        Board(Row2, Col1).PTS = 5
                    ElseIf Pts8.Contains(String2) Then
                        Board(Row2, Col1).PTS = 8
                    ElseIf Pts10.Contains(String2) Then
                        Board(Row2, Col1).PTS = 10

                    End If
                    I += 1
                End If
            Next
        End If
        ' Fact follows the same row table as in PlayWord, and rows outside 1 to 11 keep the
        ' previous Fact.
        If Plays(PlayI).DIR = "H" Then
            Select Case Plays(PlayI).ROW
                Case 1
                    Fact = 16
                Case 2
                    Fact = 8
                Case 3, 4, 5
                    Fact = 4
                Case 6 To 10
                    Fact = 2
                Case 11
                    Fact = 1
            End Select
            I = 0
            ' The same wrap applies: with Fact 2 and COL 80, a two-letter word covers columns 80
            ' and 1.
            For Col = Plays(I2).COL To Plays(I2).COL + (Plays(I2).WRD.Length - 1) * Fact Step Fact
                Col1 = Col
                While Col1 > 80
                    Col1 -= 80

                End While
                If Not Board(Plays(I2).ROW, Col1).USED Then
                    String2 = Plays(I2).WRD.Substring(I, 1)
                    LetIn = False
                    For J = 1 To 7
                        If PlayerTiles(Player, J).LETT = String2 Then
                            LetIn = True
                            Exit For
                        End If
                    Next
                    If Not LetIn Then
                        J = 1
                        While Not PlayerTiles(Player, J).LETT = "*"
                            J += 1
                        End While

                    End If
                    PlayerTiles(Player, J).LETT = " "
                    PlayerTiles(Player, J).PTS = 0
                    Row1 = Plays(I2).ROW
                    Board(Row1, Col1).LETT = String2
                    If Pts0.Contains(String2) Then
                        Board(Row1, Col1).PTS = 0
                    ElseIf Pts1.Contains(String2) Then
                        Board(Row1, Col1).PTS = 1
                    ElseIf Pts2.Contains(String2) Then
                        Board(Row1, Col1).PTS = 2
                    ElseIf Pts3.Contains(String2) Then
                        Board(Row1, Col1).PTS = 3
                    ElseIf Pts4.Contains(String2) Then
                        Board(Row1, Col1).PTS = 4
                    ElseIf Pts5.Contains(String2) Then
                        Board(Row1, Col1).PTS = 5
                    ElseIf Pts8.Contains(String2) Then
                        Board(Row1, Col1).PTS = 8
                    ElseIf Pts10.Contains(String2) Then
                        Board(Row1, Col1).PTS = 10

                    End If
                End If
                I += 1
            Next
        End If
        ' Because only LETT and PTS were written above, the cells still not USED are the ones just
        ' placed from Plays.
        NumLets = 0
        If Plays(PlayI).DIR = "H" Then
            Select Case Plays(PlayI).ROW
                Case 1
                    Fact = 16
                Case 2
                    Fact = 8
                Case 3, 4, 5
                    Fact = 4
                Case 6 To 10
                    Fact = 2
                Case 11
                    Fact = 1
            End Select
            I = Plays(PlayI).ROW
            For Col = Plays(PlayI).COL To Plays(PlayI).COL + Plays(PlayI).WRD.Length * Fact - Fact Step Fact
                Col1 = Col
                While Col1 > 80
                    Col1 -= 80
                End While
                If Not Board(I, Col1).USED Then
                    NumLets += 1
                    Lets(NumLets, 1) = I
                    Lets(NumLets, 2) = Col1
                End If
            Next
        End If
        If Plays(PlayI).DIR = "V" Then
            J = Plays(PlayI).COL

            For Row2 = Plays(PlayI).ROW To Plays(PlayI).ROW + Plays(PlayI).WRD.Length - 1
                If Not Board(Row2, J).USED Then
                    NumLets += 1
                    Lets(NumLets, 1) = Row2
                    Lets(NumLets, 2) = J
                End If
            Next

        End If
        StartDirection = 0
        CurCol = 0
        CurRow = 0
        ' The centring, wrap and odd-column adjustment are identical to PlayWord.
        If Rotate Then
            FCol = Lets(1, 2)
            LCol = Lets(NumLets, 2)
            If LCol < FCol Then
                LCol += 80

            End If
            StartCol = CInt(Int((FCol + LCol) / 2))
            While StartCol > 80

                StartCol -= 80
            End While
            If Not StartCol Mod 2 = 1 Then
                StartCol -= 1
                If StartCol < 1 Then
                    StartCol += 80
                End If

            End If
        End If


        If Redraw Then DrawBoard(True)
        ' The button states set here mirror PlayWord, leaving the placed word ready to be played
        ' or taken back.
        If DrawRack1 Then
            DrawRack(True)
            DrawScore()
            butExchange.Enabled = False
            butPass.Enabled = False
            butShuffle.Enabled = False
            butTakeBack.Enabled = True
            butPlay.Enabled = True
        End If

    End Sub

End Class
