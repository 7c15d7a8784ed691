' Generates the computer player's candidate horizontal plays on 11 board rows whose cells lie Fact
' columns apart and wrap from column 80 back to column 1. From each empty start cell near existing
' tiles, nested loops place up to seven rack letters in successive empty cells of the row. The
' growing letter span is passed to MakeShortList or MakeShorterList, and a False result abandons
' that prefix and everything built on it. A span that touches a used tile, leaves NumBadWords at
' zero after BadWordsHor and gets a positive CurScore from ScoreHor is appended to Plays. Each
' PutWordVert is paired with a RemoveWordVert, and each blanked rack slot is refilled before the
' next choice.
Partial Module Computer

    ''' <summary>
    ''' Control runs row by row, then over start columns C1, then through seven nested rack loops,
    ''' one per placed letter. Level k puts its letter in the first unused cell after the letter of
    ''' level k - 1, records a play for the span FCol0 to LCol0, and then tries level k + 1. PlayNum
    ''' is only ever incremented here, so new entries follow whatever Plays already held on entry.
    ''' </summary>
    Sub CheckCrossHorOld()
        ' NShortList starts the search at zero; this routine clears it again only before each
        ' single-tile check, never between rows or start columns.
        NShortList = 0
        ' Rows are searched independently; apart from the appended Plays, PlayNum and the list
        ' counters, nothing carries from one row to the next.
        For A As Integer = 1 To 11
            ' Fact is the column distance between neighbouring cells of row A, so the row holds
            ' Int(80 / Fact) cells: 80 / 16 = 5 on row 1, 10 on row 2, 20 on rows 3 to 5, 40 on
            ' rows 6 to 10 and 80 on row 11. Every neighbour step below adds or subtracts Fact and
            ' then wraps back into the range 1 to 80.
            Select Case A
                Case 1
                    Fact = 16
                Case 2
                    Fact = 8
                Case 3
                    Fact = 4
                Case 4
                    Fact = 4
                Case 5
                    Fact = 4
                Case 6
                    Fact = 2
                Case 7
                    Fact = 2
                Case 8
                    Fact = 2
                Case 9
                    Fact = 2
                Case 10
                    Fact = 2
                Case 11
                    Fact = 1
            End Select


            ' Start cells C1 advance by Factor(A) across columns 1 to 80, while the neighbour
            ' searches step by Fact with wrapping; on row 2, for instance, Fact = 8 makes the cell
            ' before column 1 equal to 1 - 8 + 80 = 73.
            For C1 As Integer = 1 To 80 Step Factor(A)


                ' NumSpaces counts the cells of row A over all 80 columns that are not used and
                ' whose LETT is not empty. A level placing k letters, for k from 2 to 7, runs only
                ' when NumSpaces exceeds k. The test after this count leaves the C1 loop and moves
                ' to the next row when fewer than two such cells exist. It does the same when the
                ' count equals Int(80 / Fact), the row's cell count, which is 5 on row 1 and 40 on
                ' row 6.
                NumSpaces = 0
                For J As Integer = 1 To 80
                    If Board(A, J).USED = False And Board(A, J).LETT <> "" Then
                        NumSpaces += 1
                    End If
                Next J

                'dont make a play if more than 1 letter is placed
                'Can only continue if looking for second letter if the starting point is vacant
                If NumSpaces < 2 Or NumSpaces = Int(80 / Fact) Then Exit For
                ' Only a cell whose LETT is a single space can take the first letter; any other
                ' start goes straight to the next C1.
                If Board(A, C1).LETT <> " " Then Continue For
                ' FCol0 walks backward from the cell before C1 over used cells to find where a run
                ' of existing tiles ending just before C1 begins. Example on row 11 (Fact = 1):
                ' with C1 = 10, columns 8 and 9 used and 7 unused, the walk stops at 7 and the
                ' forward step below gives FCol0 = 8. If column 9 is unused, the walk stops at 9
                ' and FCol0 becomes 10, which is C1 itself.
                FCol0 = C1 - Fact
                If FCol0 < 1 Then FCol0 += 80 'makes sure the first column is a column and not a negative number
                While Board(A, FCol0).USED = True
                    FCol0 -= Fact
                    If FCol0 < 1 Then FCol0 += 80
                End While

                'get the next non space tile in this column to make sure it is usued (no empty spaces in the word)
                If Board(A, FCol0).USED = False Then
                    ' The While above ends only on a cell whose USED is not True, so this forward
                    ' step runs every time. It puts FCol0 on the first used cell of the run, or
                    ' back on C1 when there is no run; a value above 80 wraps to the start of the
                    ' row.
                    FCol0 += Fact
                    If FCol0 > 80 Then FCol0 -= 80
                End If

                ' LetIn checks whether any cell from C1 up to C1 + 7 * Fact holds a used tile. On
                ' row 6, for instance, C1 = 77 gives an upper bound of 77 + 14 = 91, whose columns
                ' above 80 wrap to 1 through 11.
                LetIn = False
                For C0 As Integer = C1 To C1 + 7 * Fact Step Factor(A)
                    ' C0 can reach 80 + 7 * 16 = 192, so the While may subtract 80 twice; 192
                    ' becomes 32.
                    J = C0
                    While J > 80
                        J -= 80
                    End While
                    If Board(A, J).USED = True Then
                        LetIn = True
                        Exit For
                    End If
                Next C0
                ' A start is skipped when no used tile lies ahead in that window and none sits
                ' directly before C1 (FCol0 = C1). In that case no play from here could join an
                ' existing tile within the reach searched.
                If LetIn = False And FCol0 = C1 Then Continue For
                ' I1 runs through the seven rack slots of Player. Each slot's letter is copied to
                ' L1, and the slot is refilled from L1 at the end of its pass. Two slots holding
                ' the same letter are each tried, so they give the same candidates twice.
                I1 = 0
                Do
                    I1 += 1
                    L1 = PlayerTiles(Player, I1).LETT

                    ' Blanking the slot before any deeper level runs stops the same tile from
                    ' being placed twice in one play, because every deeper rack loop reads these
                    ' same PlayerTiles slots and skips a space.
                    PlayerTiles(Player, I1).LETT = " "
                    If L1 <> " " Then

                        ' LCol0 mirrors FCol0: it walks forward from the cell after C1 over used
                        ' cells, wrapping above 80, to find the end of any run that starts just
                        ' after C1. On row 1, where Fact = 16, C1 = 65 makes the first cell
                        ' checked 81 - 80 = 1.
                        LCol0 = C1 + Fact
                        If LCol0 > 80 Then LCol0 -= 80 'make sure the column is on the board
                        While Board(A, LCol0).USED = True
                            LCol0 += Fact
                            If LCol0 > 80 Then LCol0 -= 80
                        End While

                        'get the previous tile to make usre it is not used
                        If Board(A, LCol0).USED = False Then
                            ' As with FCol0, this step back always follows the While. It leaves
                            ' LCol0 on the last used cell after C1, or on C1 itself. On row 11,
                            ' with C1 = 10, columns 11 and 12 used and 13 unused, the walk stops
                            ' at 13 and LCol0 becomes 12.
                            LCol0 -= Fact
                            If LCol0 < 1 Then LCol0 += 80
                        End If

                        'put the word on the board
                        PutWordVert(A, C1, L1)

                        ' L1 has just been placed at C1 by PutWordVert and stays there through
                        ' every deeper level until RemoveWordVert at the end of this branch, so
                        ' every later scan of the row sees it. String3 and TrueIn are cleared
                        ' here, although the single-tile check does not read them.
                        String3 = ""
                        TrueIn = False

                        ' A lone first letter counts only when a used run lies directly before or
                        ' after C1. Otherwise FCol0 and LCol0 both equal C1 and no check or score
                        ' is made, although the two-letter search below still runs.
                        If FCol0 <> C1 Or LCol0 <> C1 Then
                            NShortList = 0 'and before every path
                            NShorterList = 0
                            BadWordsHor(FCol0, LCol0, A)

                            ' BadWordsHor reports through the module value NumBadWords. Only zero
                            ' lets ScoreHor run, and only a positive CurScore from it leads to a
                            ' recorded play.
                            If NumBadWords = 0 Then
                                ScoreHor(FCol0, LCol0, A)
                                If CurScore > 0 Then
                                    String1 = ""
                                    LCol01 = LCol0
                                    ' When the span wraps past column 80, LCol01 is moved above 80
                                    ' so the For can count upward. On row 6 (Fact = 2), FCol0 = 75
                                    ' and LCol0 = 3 give LCol01 = 83. K then runs 75, 77, 79, 81,
                                    ' 83, which map to columns 75, 77, 79, 1 and 3.
                                    If LCol01 < FCol0 Then LCol01 += 80
                                    For K As Integer = FCol0 To LCol01 Step Fact
                                        Col = K
                                        If Col > 80 Then Col -= 80
                                        If Col < 1 Then Col += 80
                                        String1 += Board(A, Col).LETT
                                    Next K
                                    ' Each accepted play goes to the next Plays index. It stores
                                    ' row A, the start column FCol0, the word read left to right
                                    ' from the board, the score and direction H.
                                    PlayNum += 1
                                    Plays(PlayNum).ROW = A
                                    Plays(PlayNum).COL = FCol0
                                    Plays(PlayNum).WRD = String1
                                    Plays(PlayNum).SCR = CurScore
                                    Plays(PlayNum).DIR = "H"
                                End If
                            End If
                        End If


                        'NOW DO 2 LETTER PLAY
                        If NumSpaces > 2 Then
                            ' The second letter goes into the first unused cell after C1, skipping
                            ' over any used tiles between them, so a play may surround existing
                            ' letters. This level runs only when NumSpaces is at least 3.
                            Col2 = C1 + Fact
                            If Col2 > 80 Then Col2 -= 80
                            While Board(A, Col2).USED = True 'find the next tile on this horizontal that is not used (and thus empty)
                                Col2 += Fact
                                If Col2 > 80 Then Col2 -= 80
                            End While

                            'find the end of this open push
                            LCol0 = Col2 + Fact
                            ' The end is searched again from Col2, while FCol0 keeps the start
                            ' found for C1, so the span covers the run before C1, C1, any tiles
                            ' skipped before Col2, Col2 and the run after it. On row 11, with C1 =
                            ' 10, 11 used and 12 unused, Col2 = 12. If 13 and 14 are then used and
                            ' 15 unused, LCol0 becomes 14.
                            If LCol0 > 80 Then LCol0 -= 80
                            While Board(A, LCol0).USED = True 'find the next tile on after open push that is used (and thus ends)
                                LCol0 += Fact
                                If LCol0 > 80 Then LCol0 -= 80
                            End While

                            If Board(A, LCol0).USED = False Then 'if last tile (previous) was not used, back up one
                                LCol0 -= Fact
                                If LCol0 < 1 Then LCol0 += 80
                            End If

                            ' Slot I1 still holds a space here, so the I2 loop skips it and only
                            ' the other six slots are tried as the second letter.
                            I2 = 0
                            Do
                                I2 += 1
                                L2 = PlayerTiles(Player, I2).LETT

                                PlayerTiles(Player, I2).LETT = " " 'erase tile
                                If L2 <> " " Then 'if there is a letter in this spot

                                    PutWordVert(A, Col2, L2) 'put second letter on this horizontal
                                    String3 = ""
                                    TrueIn = False

                                    ' String3 collects the letters from FCol0 to LCol0 in order.
                                    ' TrueIn records whether any cell in that span has USED set,
                                    ' so it tells whether the word touches an existing tile.
                                    Fcol01 = FCol0
                                    LCol01 = LCol0
                                    ' A wrapped span is unrolled as for String1: FCol0 = 75 and
                                    ' LCol0 = 3 give LCol01 = 83, and each K above 80 is folded
                                    ' back by subtracting 80.
                                    If Fcol01 > LCol01 Then LCol01 += 80
                                    For K As Integer = Fcol01 To LCol01 Step Factor(A)
                                        J = K
                                        If J > 80 Then J -= 80
                                        String3 = String3 & Board(A, J).LETT 'get first letter and onwards to end of letters
                                        If Board(A, J).USED = True Then TrueIn = True ' and looks for previous letter to start a play
                                    Next K

                                    ' MakeShortList receives the whole current span. When it does
                                    ' not return True, both this two-letter play and every longer
                                    ' play continuing from these letters are skipped, which prunes
                                    ' the search early.
                                    If MakeShortList(String3) = True Then
                                        ' A ShorterList left by a deeper tile or an earlier search holds another prefix,
                                        ' so the words here are checked against ShortList and the full list only.
                                        NShorterList = 0
                                        If TrueIn = True Then 'only if there is a previous letter on the board will play be made
                                            ' The span must reach past C1 on the left or past Col2
                                            ' on the right. A word whose two ends are exactly the
                                            ' two placed cells is not checked or scored at this
                                            ' level.
                                            If FCol0 <> C1 Or LCol0 <> Col2 Then 'and only if FCOL0 is not the same as current tile name (C1)

                                                BadWordsHor(FCol0, LCol0, A)

                                                If NumBadWords = 0 Then
                                                    ScoreHor(FCol0, LCol0, A)
                                                    If CurScore > 0 Then
                                                        String1 = ""
                                                        LCol01 = LCol0
                                                        If LCol01 < FCol0 Then LCol01 += 80
                                                        For K As Integer = FCol0 To LCol01 Step Factor(A)
                                                            Col = K
                                                            If Col > 80 Then Col -= 80
                                                            String1 = String1 & Board(A, Col).LETT
                                                        Next K
                                                        PlayNum += 1
                                                        Plays(PlayNum).ROW = A
                                                        Plays(PlayNum).COL = FCol0
                                                        Plays(PlayNum).WRD = String1
                                                        Plays(PlayNum).SCR = CurScore
                                                        Plays(PlayNum).DIR = "H"
                                                    End If
                                                End If
                                            End If
                                        End If

                                        'NOW DO 3 LETTER PLAY
                                        If NumSpaces > 3 Then
                                            ' The third letter needs NumSpaces of at least 4. Col3
                                            ' is the first unused cell after Col2, found the same
                                            ' way Col2 was found after C1.
                                            Col3 = Col2 + Fact
                                            If Col3 > 80 Then Col3 -= 80
                                            While Board(A, Col3).USED = True 'find the next tile on this horizontal that is not used (and thus empty)
                                                Col3 += Fact
                                                If Col3 > 80 Then Col3 -= 80
                                            End While

                                            'find the end of this open push
                                            LCol0 = Col3 + Fact
                                            ' LCol0 is recomputed from Col3, so the span FCol0 to
                                            ' LCol0 now runs through all three placed letters and
                                            ' any run touching the third.
                                            If LCol0 > 80 Then LCol0 -= 80
                                            While Board(A, LCol0).USED = True 'find the next tile on after open push that is used (and thus ends)
                                                LCol0 += Fact
                                                If LCol0 > 80 Then LCol0 -= 80
                                            End While

                                            If Board(A, LCol0).USED = False Then 'if last tile (previous) was not used, back up one
                                                LCol0 -= Fact
                                                If LCol0 < 1 Then LCol0 += 80
                                            End If

                                            ' Slots I1 and I2 hold spaces now, so at most five
                                            ' rack tiles remain candidates for the third letter.
                                            ' Each is placed, tested and refilled in turn.
                                            I3 = 0
                                            Do
                                                I3 += 1
                                                L3 = PlayerTiles(Player, I3).LETT

                                                PlayerTiles(Player, I3).LETT = " " 'erase tile
                                                If L3 <> " " Then 'if there is a letter in this spot

                                                    PutWordVert(A, Col3, L3) 'put next letter on this horizontal
                                                    String3 = ""
                                                    TrueIn = False

                                                    Fcol01 = FCol0
                                                    LCol01 = LCol0
                                                    If Fcol01 > LCol01 Then LCol01 += 80
                                                    For K As Integer = Fcol01 To LCol01 Step Factor(A)
                                                        J = K
                                                        If J > 80 Then J -= 80
                                                        String3 = String3 & Board(A, J).LETT 'get first letter and onwards to end of letters
                                                        If Board(A, J).USED = True Then TrueIn = True ' and looks for previous letter to start a play
                                                    Next K

                                                    ' From three letters on, the span is filtered by
                                                    ' MakeShorterList instead of MakeShortList. Unlike
                                                    ' the two-letter case, no extra test on FCol0 and
                                                    ' LCol0 follows: TrueIn alone decides whether the
                                                    ' span is checked and scored.
                                                    If MakeShorterList(String3) = True Then

                                                        If TrueIn = True Then 'only if there is a previous letter on the board will play be made

                                                            ' The same bad-word, score and append sequence as at
                                                            ' shallower levels runs on the longer span FCol0 to
                                                            ' LCol0.
                                                            BadWordsHor(FCol0, LCol0, A)

                                                            If NumBadWords = 0 Then
                                                                ScoreHor(FCol0, LCol0, A)
                                                                If CurScore > 0 Then
                                                                    String1 = ""
                                                                    LCol01 = LCol0
                                                                    If LCol01 < FCol0 Then LCol01 += 80
                                                                    For K As Integer = FCol0 To LCol01 Step Factor(A)
                                                                        Col = K
                                                                        If Col > 80 Then Col -= 80
                                                                        String1 = String1 & Board(A, Col).LETT
                                                                    Next K
                                                                    PlayNum += 1
                                                                    Plays(PlayNum).ROW = A
                                                                    Plays(PlayNum).COL = FCol0
                                                                    Plays(PlayNum).WRD = String1
                                                                    Plays(PlayNum).SCR = CurScore
                                                                    Plays(PlayNum).DIR = "H"
                                                                End If
                                                            End If
                                                        End If

                                                        'NOW DO 4 LETTER PLAY
                                                        If NumSpaces > 4 Then
                                                            ' The fourth-letter cell is searched onward from
                                                            ' Col3 with wrapping. On row 3 (Fact = 4), Col3 = 77
                                                            ' starts the search at 81 - 80 = 1, and it moves on
                                                            ' to 5 if column 1 is used.
                                                            Col4 = Col3 + Fact
                                                            If Col4 > 80 Then Col4 -= 80
                                                            While Board(A, Col4).USED = True 'find the next tile on this horizontal that is not used (and thus empty)
                                                                Col4 += Fact
                                                                If Col4 > 80 Then Col4 -= 80
                                                            End While

                                                            'find the end of this open push
                                                            LCol0 = Col4 + Fact
                                                            If LCol0 > 80 Then LCol0 -= 80
                                                            While Board(A, LCol0).USED = True 'find the next tile on after open push that is used (and thus ends)
                                                                LCol0 += Fact
                                                                If LCol0 > 80 Then LCol0 -= 80
                                                            End While

                                                            ' As at every level, the While above ends only on an
                                                            ' unused cell, so this step back always runs. LCol0
                                                            ' then lands on the last used cell after Col4, or on
                                                            ' Col4 itself.
                                                            If Board(A, LCol0).USED = False Then 'if last tile (previous) was not used, back up one
                                                                LCol0 -= Fact
                                                                If LCol0 < 1 Then LCol0 += 80
                                                            End If

                                                            ' Three slots are blanked at this depth, so at most
                                                            ' four tiles remain candidates for the fourth
                                                            ' letter.
                                                            I4 = 0
                                                            Do
                                                                I4 += 1
                                                                L4 = PlayerTiles(Player, I4).LETT

                                                                PlayerTiles(Player, I4).LETT = " " 'erase tile
                                                                If L4 <> " " Then 'if there is a letter in this spot

                                                                    PutWordVert(A, Col4, L4) 'put next letter on this horizontal
                                                                    String3 = ""
                                                                    TrueIn = False

                                                                    Fcol01 = FCol0
                                                                    LCol01 = LCol0
                                                                    If Fcol01 > LCol01 Then LCol01 += 80
                                                                    For K As Integer = Fcol01 To LCol01 Step Factor(A)
                                                                        J = K
                                                                        If J > 80 Then J -= 80
                                                                        String3 = String3 & Board(A, J).LETT 'get first letter and onwards to end of letters
                                                                        If Board(A, J).USED = True Then TrueIn = True ' and looks for previous letter to start a play
                                                                    Next K

                                                                    ' A result other than True from MakeShorterList
                                                                    ' skips this four-letter play and the fifth, sixth
                                                                    ' and seventh letters for this choice of L4.
                                                                    If MakeShorterList(String3) = True Then

                                                                        If TrueIn = True Then 'only if there is a previous letter on the board will play be made

                                                                            BadWordsHor(FCol0, LCol0, A)

                                                                            If NumBadWords = 0 Then
                                                                                ScoreHor(FCol0, LCol0, A)
                                                                                If CurScore > 0 Then
                                                                                    String1 = ""
                                                                                    LCol01 = LCol0
                                                                                    If LCol01 < FCol0 Then LCol01 += 80
                                                                                    For K As Integer = FCol0 To LCol01 Step Factor(A)
                                                                                        Col = K
                                                                                        If Col > 80 Then Col -= 80
                                                                                        String1 = String1 & Board(A, Col).LETT
                                                                                    Next K
                                                                                    PlayNum += 1
                                                                                    Plays(PlayNum).ROW = A
                                                                                    Plays(PlayNum).COL = FCol0
                                                                                    Plays(PlayNum).WRD = String1
                                                                                    Plays(PlayNum).SCR = CurScore
                                                                                    Plays(PlayNum).DIR = "H"
                                                                                End If
                                                                            End If
                                                                        End If

                                                                        'NOW DO 5 LETTER PLAY
                                                                        If NumSpaces > 5 Then
                                                                            ' A fifth letter needs NumSpaces of at least 6. Col5
                                                                            ' is the first unused cell after Col4, wrapping past
                                                                            ' 80 as before.
                                                                            Col5 = Col4 + Fact
                                                                            If Col5 > 80 Then Col5 -= 80
                                                                            While Board(A, Col5).USED = True 'find the next tile on this horizontal that is not used (and thus empty)
                                                                                Col5 += Fact
                                                                                If Col5 > 80 Then Col5 -= 80
                                                                            End While

                                                                            'find the end of this open push
                                                                            LCol0 = Col5 + Fact
                                                                            If LCol0 > 80 Then LCol0 -= 80
                                                                            While Board(A, LCol0).USED = True 'find the next tile on after open push that is used (and thus ends)
                                                                                LCol0 += Fact
                                                                                If LCol0 > 80 Then LCol0 -= 80
                                                                            End While

                                                                            If Board(A, LCol0).USED = False Then 'if last tile (previous) was not used, back up one
                                                                                LCol0 -= Fact
                                                                                If LCol0 < 1 Then LCol0 += 80
                                                                            End If

                                                                            ' With four slots taken, at most three tiles remain
                                                                            ' candidates for the fifth letter.
                                                                            I5 = 0
                                                                            Do
                                                                                I5 += 1
                                                                                L5 = PlayerTiles(Player, I5).LETT

                                                                                PlayerTiles(Player, I5).LETT = " " 'erase tile
                                                                                If L5 <> " " Then 'if there is a letter in this spot

                                                                                    PutWordVert(A, Col5, L5) 'put next letter on this horizontal
                                                                                    String3 = ""
                                                                                    TrueIn = False

                                                                                    Fcol01 = FCol0
                                                                                    LCol01 = LCol0
                                                                                    If Fcol01 > LCol01 Then LCol01 += 80
                                                                                    For K As Integer = Fcol01 To LCol01 Step Factor(A)
                                                                                        J = K
                                                                                        If J > 80 Then J -= 80
                                                                                        String3 = String3 & Board(A, J).LETT 'get first letter and onwards to end of letters
                                                                                        If Board(A, J).USED = True Then TrueIn = True ' and looks for previous letter to start a play
                                                                                    Next K

                                                                                    ' This five-letter span is filtered the same way;
                                                                                    ' only a True result lets it be recorded and lets
                                                                                    ' the sixth-letter search run.
                                                                                    If MakeShorterList(String3) = True Then

                                                                                        If TrueIn = True Then 'only if there is a previous letter on the board will play be made

                                                                                            BadWordsHor(FCol0, LCol0, A)

                                                                                            If NumBadWords = 0 Then
                                                                                                ScoreHor(FCol0, LCol0, A)
                                                                                                If CurScore > 0 Then
                                                                                                    String1 = ""
                                                                                                    LCol01 = LCol0
                                                                                                    If LCol01 < FCol0 Then LCol01 += 80
                                                                                                    For K As Integer = FCol0 To LCol01 Step Factor(A)
                                                                                                        Col = K
                                                                                                        If Col > 80 Then Col -= 80
                                                                                                        String1 = String1 & Board(A, Col).LETT
                                                                                                    Next K
                                                                                                    PlayNum += 1
                                                                                                    Plays(PlayNum).ROW = A
                                                                                                    Plays(PlayNum).COL = FCol0
                                                                                                    Plays(PlayNum).WRD = String1
                                                                                                    Plays(PlayNum).SCR = CurScore
                                                                                                    Plays(PlayNum).DIR = "H"
                                                                                                End If
                                                                                            End If
                                                                                        End If

                                                                                        'NOW DO 6 LETTER PLAY
                                                                                        If NumSpaces > 6 Then
                                                                                            ' A sixth letter needs NumSpaces of at least 7. Col6
                                                                                            ' is searched onward from Col5 exactly as the
                                                                                            ' earlier levels searched from their own cells.
                                                                                            Col6 = Col5 + Fact
                                                                                            If Col6 > 80 Then Col6 -= 80
                                                                                            While Board(A, Col6).USED = True 'find the next tile on this horizontal that is not used (and thus empty)
                                                                                                Col6 += Fact
                                                                                                If Col6 > 80 Then Col6 -= 80
                                                                                            End While

                                                                                            'find the end of this open push
                                                                                            LCol0 = Col6 + Fact
                                                                                            If LCol0 > 80 Then LCol0 -= 80
                                                                                            While Board(A, LCol0).USED = True 'find the next tile on after open push that is used (and thus ends)
                                                                                                LCol0 += Fact
                                                                                                If LCol0 > 80 Then LCol0 -= 80
                                                                                            End While

                                                                                            If Board(A, LCol0).USED = False Then 'if last tile (previous) was not used, back up one
                                                                                                LCol0 -= Fact
                                                                                                If LCol0 < 1 Then LCol0 += 80
                                                                                            End If

                                                                                            ' Only two slots can still hold letters, so at most
                                                                                            ' two candidates are tried for the sixth letter.
                                                                                            I6 = 0
                                                                                            Do
                                                                                                I6 += 1
                                                                                                L6 = PlayerTiles(Player, I6).LETT

                                                                                                PlayerTiles(Player, I6).LETT = " " 'erase tile
                                                                                                If L6 <> " " Then 'if there is a letter in this spot

                                                                                                    PutWordVert(A, Col6, L6) 'put next letter on this horizontal
                                                                                                    String3 = ""
                                                                                                    TrueIn = False

                                                                                                    Fcol01 = FCol0
                                                                                                    LCol01 = LCol0
                                                                                                    If Fcol01 > LCol01 Then LCol01 += 80
                                                                                                    For K As Integer = Fcol01 To LCol01 Step Factor(A)
                                                                                                        J = K
                                                                                                        If J > 80 Then J -= 80
                                                                                                        String3 = String3 & Board(A, J).LETT 'get first letter and onwards to end of letters
                                                                                                        If Board(A, J).USED = True Then TrueIn = True ' and looks for previous letter to start a play
                                                                                                    Next K

                                                                                                    ' The six-letter span is filtered, recorded when it
                                                                                                    ' passes, and extended by the last level only on a
                                                                                                    ' True result.
                                                                                                    If MakeShorterList(String3) = True Then

                                                                                                        If TrueIn = True Then 'only if there is a previous letter on the board will play be made

                                                                                                            BadWordsHor(FCol0, LCol0, A)

                                                                                                            If NumBadWords = 0 Then
                                                                                                                ScoreHor(FCol0, LCol0, A)
                                                                                                                If CurScore > 0 Then
                                                                                                                    String1 = ""
                                                                                                                    LCol01 = LCol0
                                                                                                                    If LCol01 < FCol0 Then LCol01 += 80
                                                                                                                    For K As Integer = FCol0 To LCol01 Step Factor(A)
                                                                                                                        Col = K
                                                                                                                        If Col > 80 Then Col -= 80
                                                                                                                        String1 = String1 & Board(A, Col).LETT
                                                                                                                    Next K
                                                                                                                    PlayNum += 1
                                                                                                                    Plays(PlayNum).ROW = A
                                                                                                                    Plays(PlayNum).COL = FCol0
                                                                                                                    Plays(PlayNum).WRD = String1
                                                                                                                    Plays(PlayNum).SCR = CurScore
                                                                                                                    Plays(PlayNum).DIR = "H"
                                                                                                                End If
                                                                                                            End If
                                                                                                        End If

                                                                                                        'NOW DO 7 LETTER PLAY
                                                                                                        If NumSpaces > 7 Then
                                                                                                            ' The seventh letter needs NumSpaces of at least 8,
                                                                                                            ' and its cell is the first unused one after Col6.
                                                                                                            Col7 = Col6 + Fact
                                                                                                            If Col7 > 80 Then Col7 -= 80
                                                                                                            While Board(A, Col7).USED = True 'find the next tile on this horizontal that is not used (and thus empty)
                                                                                                                Col7 += Fact
                                                                                                                If Col7 > 80 Then Col7 -= 80
                                                                                                            End While

                                                                                                            'find the end of this open push
                                                                                                            LCol0 = Col7 + Fact
                                                                                                            If LCol0 > 80 Then LCol0 -= 80
                                                                                                            While Board(A, LCol0).USED = True 'find the next tile on after open push that is used (and thus ends)
                                                                                                                LCol0 += Fact
                                                                                                                If LCol0 > 80 Then LCol0 -= 80
                                                                                                            End While

                                                                                                            If Board(A, LCol0).USED = False Then 'if last tile (previous) was not used, back up one
                                                                                                                LCol0 -= Fact
                                                                                                                If LCol0 < 1 Then LCol0 += 80
                                                                                                            End If

                                                                                                            ' Six slots are spaces now, so at most one rack tile
                                                                                                            ' can become L7 in any pass of the enclosing loops.
                                                                                                            I7 = 0
                                                                                                            Do
                                                                                                                I7 += 1
                                                                                                                L7 = PlayerTiles(Player, I7).LETT

                                                                                                                PlayerTiles(Player, I7).LETT = " " 'erase tile
                                                                                                                If L7 <> " " Then 'if there is a letter in this spot

                                                                                                                    PutWordVert(A, Col7, L7) 'put next letter on this horizontal
                                                                                                                    String3 = ""
                                                                                                                    TrueIn = False

                                                                                                                    Fcol01 = FCol0
                                                                                                                    LCol01 = LCol0
                                                                                                                    If Fcol01 > LCol01 Then LCol01 += 80
                                                                                                                    For K As Integer = Fcol01 To LCol01 Step Factor(A)
                                                                                                                        J = K
                                                                                                                        If J > 80 Then J -= 80
                                                                                                                        String3 = String3 & Board(A, J).LETT 'get first letter and onwards to end of letters
                                                                                                                        If Board(A, J).USED = True Then TrueIn = True ' and looks for previous letter to start a play
                                                                                                                    Next K

                                                                                                                    ' This is the last level. The span is filtered and
                                                                                                                    ' recorded like the shallower ones, but nothing
                                                                                                                    ' deeper follows, so a play uses at most the seven
                                                                                                                    ' rack slots.
                                                                                                                    If MakeShorterList(String3) = True Then

                                                                                                                        If TrueIn = True Then 'only if there is a previous letter on the board will play be made
                                                                                                                            BadWordsHor(FCol0, LCol0, A)

                                                                                                                            If NumBadWords = 0 Then
                                                                                                                                ScoreHor(FCol0, LCol0, A)
                                                                                                                                If CurScore > 0 Then
                                                                                                                                    String1 = ""
                                                                                                                                    LCol01 = LCol0
                                                                                                                                    If LCol01 < FCol0 Then LCol01 += 80
                                                                                                                                    For K As Integer = FCol0 To LCol01 Step Factor(A)
                                                                                                                                        Col = K
                                                                                                                                        If Col > 80 Then Col -= 80
                                                                                                                                        String1 = String1 & Board(A, Col).LETT
                                                                                                                                    Next K
                                                                                                                                    PlayNum += 1
                                                                                                                                    Plays(PlayNum).ROW = A
                                                                                                                                    Plays(PlayNum).COL = FCol0
                                                                                                                                    Plays(PlayNum).WRD = String1
                                                                                                                                    Plays(PlayNum).SCR = CurScore
                                                                                                                                    Plays(PlayNum).DIR = "H"
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                    End If

                                                                                                                    ' L7 is taken back before the next slot is tried, so
                                                                                                                    ' each I7 pass sees the row with only the first six
                                                                                                                    ' letters placed.
                                                                                                                    RemoveWordVert(A, Col7, L7)
                                                                                                                End If

                                                                                                                ' The slot is refilled after each pass, whether or
                                                                                                                ' not it held a letter, which leaves the rack as it
                                                                                                                ' was when this loop began.
                                                                                                                PlayerTiles(Player, I7).LETT = L7
                                                                                                            Loop Until I7 = 7
                                                                                                            ' The deeper search moved LCol0; the word of the tile before Col7 ends on the cell before Col7.
                                                                                                            LCol0 = Col7 - Fact
                                                                                                            If LCol0 < 1 Then LCol0 += 80
                                                                                                        End If
                                                                                                    End If

                                                                                                    ' L6 is taken off only after every seventh-letter
                                                                                                    ' trial that builds on it has finished.
                                                                                                    RemoveWordVert(A, Col6, L6)
                                                                                                End If

                                                                                                ' The sixth slot is refilled before the next I6
                                                                                                ' pass, so later passes can still use this tile.
                                                                                                PlayerTiles(Player, I6).LETT = L6
                                                                                            Loop Until I6 = 7
                                                                                            ' The deeper search moved LCol0; the word of the tile before Col6 ends on the cell before Col6.
                                                                                            LCol0 = Col6 - Fact
                                                                                            If LCol0 < 1 Then LCol0 += 80
                                                                                        End If
                                                                                    End If

                                                                                    ' Removing L5 here restores the row to its
                                                                                    ' four-letter state before the next fifth-letter
                                                                                    ' candidate is placed.
                                                                                    RemoveWordVert(A, Col5, L5)
                                                                                End If

                                                                                ' The fifth slot is refilled, so the I4 level above
                                                                                ' sees the same rack it blanked.
                                                                                PlayerTiles(Player, I5).LETT = L5
                                                                            Loop Until I5 = 7
                                                                            ' The deeper search moved LCol0; the word of the tile before Col5 ends on the cell before Col5.
                                                                            LCol0 = Col5 - Fact
                                                                            If LCol0 < 1 Then LCol0 += 80
                                                                        End If
                                                                    End If

                                                                    ' L4 stays on the board through every deeper trial
                                                                    ' and is removed only here, once they have all
                                                                    ' finished.
                                                                    RemoveWordVert(A, Col4, L4)
                                                                End If

                                                                ' The fourth slot is refilled before the next I4
                                                                ' pass; the deeper loops already refilled their own
                                                                ' slots.
                                                                PlayerTiles(Player, I4).LETT = L4
                                                            Loop Until I4 = 7
                                                            ' The deeper search moved LCol0; the word of the tile before Col4 ends on the cell before Col4.
                                                            LCol0 = Col4 - Fact
                                                            If LCol0 < 1 Then LCol0 += 80
                                                        End If
                                                    End If

                                                    ' Taking L3 off after the whole deeper search keeps
                                                    ' the row consistent for the next third-letter
                                                    ' candidate.
                                                    RemoveWordVert(A, Col3, L3)
                                                End If

                                                ' The third slot is refilled, so the second-letter
                                                ' level can still see this tile when it moves on.
                                                PlayerTiles(Player, I3).LETT = L3
                                            Loop Until I3 = 7
                                            ' The deeper search moved LCol0; the word of the tile before Col3 ends on the cell before Col3.
                                            LCol0 = Col3 - Fact
                                            If LCol0 < 1 Then LCol0 += 80
                                        End If
                                    End If

                                    ' Col2 is cleared only after every play that continues from
                                    ' the second letter has been tried.
                                    RemoveWordVert(A, Col2, L2) 'replace 2st letter with ' '
                                End If
                                ' The second slot is refilled before the next I2 pass. LCol0 is
                                ' not restored after this loop, because the next I1 pass
                                ' recomputes it from C1.
                                PlayerTiles(Player, I2).LETT = L2
                            Loop Until I2 = 7
                        End If
                        ' L1 is taken off last, after the whole second-letter search, so C1 stays
                        ' filled while every longer play from this start is explored.
                        RemoveWordVert(A, C1, L1) 'replace 1st letter with ' '
                    End If
                    ' Refilling slot I1 returns the rack to its starting letters before the next
                    ' slot, or the next start cell, is tried.
                    PlayerTiles(Player, I1).LETT = L1
                Loop Until I1 = 7
            Next C1
        Next A

    End Sub


End Module
