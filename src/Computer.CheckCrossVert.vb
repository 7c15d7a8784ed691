' Generates vertical plays for the computer player by dropping one to seven rack tiles into the
' empty squares of a column. Each new tile is joined to any run of existing letters above, between
' or below the tiles. For each column a start row is chosen. Nested loops then place a tile on the
' start square and on each following unused square, widening the word span over used squares every
' time. After each placement the span goes through MakeShortList or MakeShorterList, then
' BadWordsVert and ScoreVert, and a play with a positive score is appended to Plays. Each
' PutWordVert is paired with a RemoveWordVert, and each rack slot emptied for a placement is
' refilled after everything below it has been tried.
Partial Module Computer

    ''' <summary>
    ''' Works entirely on shared module state: it reads Board, PlayerTiles and Player, and writes
    ''' Plays, PlayNum, NShortList, NShorterList, CurScore and the row and string variables. The
    ''' search assumes rows 1 to 11 in each of columns 1 to 80. It is depth first, and the k-th tile
    ''' always sits on the k-th unused square at or below Row0, so placed tiles never leave an empty
    ''' gap. A play is tried at every depth, not just the deepest. PlayNum is never reset here, so
    ''' new plays are appended after any already in Plays.
    ''' </summary>
    Public Sub CheckCrossVert()

        'Locate blocks of adjacent empty squares between existing words.

        Dim Col, Row0, tr, F1, F2, F3, F4, F5, F6, F7 As Integer

        NShortList = 0 'Zero out 2 letter + word list.

        For Col = 1 To 80 'Examine each column.

            Row0 = 1 'Set the 1st row to be examined for empty squares.

            ' Each pass of this loop handles one start row. Row0 only grows, so a column is walked
            ' once from top to bottom and ends when Row0 passes 11 or one of the Exit Do tests
            ' fires.
            Do While Row0 < 12 'Examine each row in the column for empty squares.

                ' Skip down past squares that show a letter, so Row0 lands on the next blank
                ' square; the Row0 < 11 test stops it on the bottom row. Example: with letters on
                ' rows 3 and 4 and Row0 = 3, it stops at 5.
                Do While Board(Row0, Col).LETT <> " " And Row0 < 11
                    Row0 += 1
                Loop

                ' Reached only when every square from the current row to the bottom holds a
                ' letter, so no start square is left in this column.
                If Row0 = 11 And Board(Row0, Col).LETT <> " " Then Exit Do

                ' NumSpaces counts the unused squares in the whole column, not only those below
                ' Row0. The deeper levels use it as a cap, allowing a k-th tile only when at least
                ' k squares are unused.
                NumSpaces = 0

                'Does the column have 0 empty squares?
                For tr = 1 To 11
                    If Board(tr, Col).USED = False Then NumSpaces = NumSpaces + 1
                Next tr

                ' A full column has nowhere to put a tile, and a column with no used square has no
                ' letter for a vertical word to join, so both end the column at once. Neither
                ' count depends on Row0, so the test gives the same answer for every start row in
                ' the column.
                If NumSpaces = 0 Or NumSpaces = 11 Then

                    Exit Do

                Else

                    ' FRow0 becomes the top row of the word: Row0 itself, or the top of the run of
                    ' used squares directly above it.
                    FRow0 = Row0

                    'Find the first usable empty square repositioning
                    'the block of usable empty squares above.
                    If Row0 <> 1 Then
                        ' Step up through the run of used squares above Row0. Example: with
                        ' letters on rows 3 and 4 and Row0 = 5, FRow0 goes 4, then 3, and stops at
                        ' 2, which is unused. If the run reaches row 1, the FRow0 > 1 test stops
                        ' it there.
                        FRow0 -= 1
                        Do While Board(FRow0, Col).USED And FRow0 > 1
                            FRow0 -= 1
                        Loop
                    End If

                    ' The upward scan overshoots by one onto an unused square, so step back down;
                    ' in the example FRow0 ends at 3. When Row0 = 1 no scan runs, the square is
                    ' Row0 itself and FRow0 becomes 2, which the clamp below brings back to 1.
                    If Board(FRow0, Col).USED = False Then
                        FRow0 += 1
                    End If

                    'FRow0 is the first usable empty square in the column.
                    If FRow0 > Row0 Then FRow0 = Row0

                    'Some letter has to be played next to an existing letter.
                    LetIn = False
                    ' The window of eight rows covers seven tiles placed from Row0 plus the square
                    ' just below the last one. That is the farthest square a play starting here
                    ' could touch. Rows past 11 are skipped.
                    For F1 = Row0 To Row0 + 7
                        If F1 <= 11 Then
                            If Board(F1, Col).USED Then LetIn = True
                        End If
                    Next F1
                    ' With no used square in reach below and none directly above, nothing can
                    ' connect from this start. From row 4 down the window already reaches row 11,
                    ' so every later start in the column is empty below and above too, and the
                    ' column is abandoned; higher up, the next row is tried. Example: with letters
                    ' only on rows 3 and 4 and Row0 = 6, FRow0 stays 6 and the window is empty, so
                    ' the column ends.
                    If LetIn = False And FRow0 = Row0 Then
                        If Row0 >= 4 Then
                            Exit Do
                        Else
                            GoTo 100
                        End If
                    End If

                    ' First tile, always on Row0. Each rack slot is tried in turn. Its letter is
                    ' taken out of the slot so deeper levels cannot use the same tile again, and
                    ' it is put back after every deeper placement under it has run. Two slots
                    ' holding the same letter each run the whole search, so the same play can be
                    ' recorded more than once.
                    For I1 = 1 To 7 'Look at the player's 1st letter.

                        L1 = PlayerTiles(Player, I1).LETT
                        PlayerTiles(Player, I1).LETT = " "

                        ' A slot that reads blank, whether empty or already taken, places nothing
                        ' and goes straight to the refill below.
                        If L1 <> " " Then

                            ' LRow0 becomes the bottom row of the word: Row0, or the bottom of the
                            ' run of used squares just below it. It is found the same way as
                            ' FRow0, but going down.
                            LRow0 = Row0

                            If Row0 <> 11 Then

                                LRow0 += 1
                                ' Walk down through used squares; the LRow0 < 11 test keeps the
                                ' index on the board, leaving LRow0 at 11 when the run reaches the
                                ' bottom.
                                Do While Board(LRow0, Col).USED And LRow0 < 11

                                    LRow0 += 1
                                Loop
                            End If

                            ' Undo the overshoot onto an unused square. Example: with Row0 = 1 and
                            ' letters on rows 3 and 4, row 2 is unused, so LRow0 steps to 2 and
                            ' back to 1. If the scan stopped on a used row 11, LRow0 stays 11.
                            If Board(LRow0, Col).USED = False Then

                                LRow0 -= 1
                            End If
                            ' When Row0 is 11 the increment is skipped, the unused start square
                            ' sends LRow0 to 10, and this clamp brings it back to 11.
                            If LRow0 < Row0 Then LRow0 = Row0

                            ' The String1 loop below reads the span's letters straight from Board,
                            ' so the tile is placed before any test. RemoveWordVert with the same
                            ' row and letter lifts it only after all deeper placements are done.
                            PutWordVert(Row0, Col, L1)

                            'See if a Score is possible.
                            If FRow0 <> Row0 Or LRow0 <> Row0 Then

                                ' One tile scores only when it joins a run of letters above or
                                ' below. With FRow0 = LRow0 = Row0 it would be a single letter, so
                                ' the check is skipped, but deeper tiles are still tried. No
                                ' prefix list is built for a single tile, and both list counts are
                                ' cleared so the check starts without a list from another search.
                                NShortList = 0 'Make certain this is zeroed.
                                NShorterList = 0
                                ' BadWordsVert reports through NumBadWords and ScoreVert through
                                ' CurScore, not through return values, so each is read right after
                                ' its call and before anything else can overwrite it.
                                BadWordsVert(FRow0, LRow0, Col)
                                If NumBadWords = 0 Then

                                    ScoreVert(FRow0, LRow0, Col)
                                    ' Only a span with no bad words is scored, and only a positive
                                    ' CurScore is recorded; a zero or negative score drops the
                                    ' play silently.
                                    If CurScore > 0 Then

                                        'Record the play and keep it.

                                        String1 = ""
                                        ' String1 is the whole span from FRow0 to LRow0, existing
                                        ' letters included, so the recorded word is the full word
                                        ' formed. ROW is its top row, not the row of the placed
                                        ' tile. Example: letters C and A on rows 3 and 4 and a
                                        ' tile T on row 5 give CAT recorded at row 3.
                                        For F1 = FRow0 To LRow0

                                            String1 = String1 & Board(F1, Col).LETT
                                        Next F1
                                        ' PlayNum is advanced before the write, so new entries
                                        ' start at the old PlayNum + 1 and PlayNum ends as the
                                        ' index of the last play recorded.
                                        PlayNum += 1

                                        Plays(PlayNum).ROW = FRow0
                                        Plays(PlayNum).COL = Col
                                        Plays(PlayNum).WRD = String1
                                        Plays(PlayNum).SCR = CurScore
                                        ' DIR V marks the entry as vertical, so ROW and COL name
                                        ' the top square of a word that reads downward.
                                        Plays(PlayNum).DIR = "V"

                                    End If
                                End If
                            End If

                            'Find the next usable surface on the 2nd square.
                            Row2 = Row0
                            ' Row2 is the next unused square below Row0, jumping over used
                            ' squares. Any letters skipped this way sit between the first and
                            ' second tiles inside the word. If Row0 is already 11 the increment is
                            ' skipped and Row2 equals Row0.
                            If Row2 < 11 Then
                                Row2 += 1
                                Do While Board(Row2, Col).USED And Row2 < 11
                                    Row2 += 1
                                Loop
                            End If

                            ' No second tile fits when Row2 stopped on a used bottom square, or
                            ' when it never moved because Row0 was the bottom row.
                            LetIn = True
                            If Row2 = 11 And Board(Row2, Col).USED = True Then LetIn = False
                            If Row2 = Row0 Then LetIn = False

                            ' Row0 <= 10 leaves room for two tiles. The bound tightens by one row
                            ' per depth, down to Row0 <= 5 for seven tiles, since k tiles need k
                            ' rows from Row0 to 11.
                            If Row0 <= 10 And LetIn Then
                                ' LRow0 is recomputed as the end of the run of used squares below
                                ' Row2, so the word takes in letters that follow the new tile.
                                ' Example: tiles on rows 1 and 2 with letters on rows 3 and 4 give
                                ' a span from row 1 to row 4.
                                LRow0 = Row2
                                If Row2 < 11 Then
                                    LRow0 += 1
                                    Do While Board(LRow0, Col).USED And LRow0 < 11
                                        LRow0 += 1
                                    Loop
                                End If
                                If Board(LRow0, Col).USED = False Then LRow0 -= 1
                                ' Same clamp as for the first tile, for the case where Row2 is the
                                ' unused bottom square.
                                If LRow0 < Row2 Then LRow0 = Row2
                                ' Second tile, nested inside the first. The same steps repeat at
                                ' each of the seven depths: take from the slot, place, test, go
                                ' deeper, remove, refill.
                                For I2 = 1 To 7

                                    L2 = PlayerTiles(Player, I2).LETT
                                    PlayerTiles(Player, I2).LETT = " "
                                    ' NumSpaces >= 2 caps the depth by the count of unused squares
                                    ' in the column. A slot emptied by an outer level reads as
                                    ' blank here and is skipped.
                                    If L2 <> " " And NumSpaces >= 2 Then

                                        PutWordVert(Row2, Col, L2)
                                        ' String3 is the span as it now reads on the board. TrueIn
                                        ' is set when any square in it is marked used, meaning an
                                        ' existing letter is part of it.
                                        String3 = ""
                                        TrueIn = False
                                        For F2 = FRow0 To LRow0

                                            String3 = String3 & Board(F2, Col).LETT
                                            If Board(F2, Col).USED = True Then TrueIn = True

                                        Next F2
                                        ' The two-tile span is checked with MakeShortList, which
                                        ' works as a gate. On False this tile is neither scored
                                        ' nor extended, so every longer play through it is pruned
                                        ' and the tile is removed at once.
                                        If MakeShortList(String3) Then
                                            ' A ShorterList left by a deeper tile or an earlier search holds another prefix,
                                            ' so the words here are checked against ShortList and the full list only.
                                            NShorterList = 0

                                            ' When no square of the span is marked used, nothing
                                            ' is scored at this depth. The search still goes
                                            ' deeper, where a later tile may reach a used square.
                                            If TrueIn Then

                                                BadWordsVert(FRow0, LRow0, Col)
                                                If NumBadWords = 0 Then

                                                    'Score the play and record it if successful.

                                                    ScoreVert(FRow0, LRow0, Col)
                                                    If CurScore > 0 Then

                                                        ' Recorded exactly as at the first level: the full
                                                        ' span text, its top row FRow0, the column, the
                                                        ' score and direction V.
                                                        String1 = ""
                                                        For F2 = FRow0 To LRow0

                                                            String1 = String1 & Board(F2, Col).LETT
                                                        Next F2
                                                        PlayNum += 1

                                                        Plays(PlayNum).ROW = FRow0
                                                        Plays(PlayNum).COL = Col
                                                        Plays(PlayNum).WRD = String1
                                                        Plays(PlayNum).SCR = CurScore
                                                        Plays(PlayNum).DIR = "V"

                                                    End If
                                                End If
                                            End If

                                            'Find the next usable surface on the 3rd square.
                                            Row3 = Row2
                                            ' Row3 repeats the Row2 search, starting from the
                                            ' second tile's square. Every deeper level finds its
                                            ' square the same way from the square before it.
                                            If Row3 < 11 Then
                                                Row3 += 1
                                                Do While Board(Row3, Col).USED And Row3 < 11
                                                    Row3 += 1
                                                Loop
                                            End If

                                            ' As at the level above, no further tile fits when the
                                            ' search stopped on a used bottom square or could not
                                            ' move past row 11.
                                            LetIn = True
                                            If Row3 = 11 And Board(Row3, Col).USED = True Then LetIn = False
                                            If Row3 = Row2 Then LetIn = False

                                            ' Row0 <= 9 allows three tiles between Row0 and the
                                            ' bottom row.
                                            If Row0 <= 9 And LetIn Then

                                                ' LRow0 is recomputed from Row3, so letters just
                                                ' below the third tile join the word. The reset
                                                ' after this loop restores the value the second
                                                ' level relies on.
                                                LRow0 = Row3
                                                If Row3 <> 11 Then
                                                    LRow0 += 1
                                                    Do While Board(LRow0, Col).USED And LRow0 < 11
                                                        LRow0 += 1
                                                    Loop
                                                End If
                                                If Board(LRow0, Col).USED = False Then
                                                    LRow0 -= 1
                                                End If
                                                If LRow0 < Row3 Then LRow0 = Row3
                                                ' Third tile. Slots already used by the first two
                                                ' tiles read blank and are skipped.
                                                For I3 = 1 To 7
                                                    L3 = PlayerTiles(Player, I3).LETT
                                                    PlayerTiles(Player, I3).LETT = " "
                                                    ' NumSpaces >= 3 requires at least three unused
                                                    ' squares in the column before a third tile is
                                                    ' placed.
                                                    If L3 <> " " And NumSpaces >= 3 Then

                                                        PutWordVert(Row3, Col, L3)
                                                        String3 = ""
                                                        TrueIn = False
                                                        For F3 = FRow0 To LRow0

                                                            String3 = String3 & Board(F3, Col).LETT
                                                            If Board(F3, Col).USED = True Then TrueIn = True

                                                        Next F3
                                                        ' From the third tile on, the span is checked with
                                                        ' MakeShorterList. On False the tile is removed at
                                                        ' once and no deeper level runs.
                                                        If MakeShorterList(String3) Then

                                                            If TrueIn Then

                                                                ' Run only when the span holds a used square.
                                                                ' Rejected or unscored spans still lead to the
                                                                ' deeper search below, because only the
                                                                ' MakeShorterList gate prunes.
                                                                BadWordsVert(FRow0, LRow0, Col)
                                                                If NumBadWords = 0 Then

                                                                    'Score the play and record it if successful.

                                                                    ScoreVert(FRow0, LRow0, Col)
                                                                    If CurScore > 0 Then

                                                                        String1 = ""
                                                                        For F3 = FRow0 To LRow0

                                                                            String1 = String1 & Board(F3, Col).LETT
                                                                        Next F3
                                                                        PlayNum += 1

                                                                        Plays(PlayNum).ROW = FRow0
                                                                        Plays(PlayNum).COL = Col
                                                                        Plays(PlayNum).WRD = String1
                                                                        Plays(PlayNum).SCR = CurScore
                                                                        Plays(PlayNum).DIR = "V"
                                                                    End If
                                                                End If
                                                            End If

                                                            ' Row4 is the next unused square after the third
                                                            ' tile, skipping any used squares between them.
                                                            Row4 = Row3
                                                            'Find the next usable surface on the 4th spot.
                                                            If Row4 < 11 Then
                                                                Row4 += 1
                                                                Do While Board(Row4, Col).USED And Row4 < 11
                                                                    Row4 += 1
                                                                Loop
                                                            End If

                                                            LetIn = True
                                                            ' No fourth tile fits when the search ended on a
                                                            ' used bottom square or the third tile is already on
                                                            ' row 11.
                                                            If Row4 = 11 And Board(Row4, Col).USED = True Then LetIn = False
                                                            If Row4 = Row3 Then LetIn = False

                                                            ' Row0 <= 8 allows four tiles.
                                                            If Row0 <= 8 And LetIn Then

                                                                ' LRow0 is recomputed from Row4, taking in any run
                                                                ' of letters directly below the fourth tile.
                                                                LRow0 = Row4
                                                                If Row4 <> 11 Then
                                                                    LRow0 += 1
                                                                    Do While Board(LRow0, Col).USED And LRow0 < 11
                                                                        LRow0 += 1
                                                                    Loop
                                                                End If
                                                                If Board(LRow0, Col).USED = False Then LRow0 -= 1
                                                                If LRow0 < Row4 Then LRow0 = Row4
                                                                ' Fourth tile, with three slots already emptied by
                                                                ' the outer levels.
                                                                For I4 = 1 To 7

                                                                    L4 = PlayerTiles(Player, I4).LETT
                                                                    PlayerTiles(Player, I4).LETT = " "
                                                                    ' NumSpaces >= 4 requires four unused squares in the
                                                                    ' column.
                                                                    If L4 <> " " And NumSpaces >= 4 Then

                                                                        PutWordVert(Row4, Col, L4)
                                                                        String3 = ""
                                                                        TrueIn = False
                                                                        For F4 = FRow0 To LRow0

                                                                            String3 = String3 & Board(F4, Col).LETT
                                                                            If Board(F4, Col).USED = True Then TrueIn = True

                                                                        Next F4
                                                                        ' A False from MakeShorterList prunes everything
                                                                        ' below this fourth tile; the tile is still lifted
                                                                        ' by the RemoveWordVert at the end of its branch.
                                                                        If MakeShorterList(String3) Then

                                                                            If TrueIn Then

                                                                                ' Checked and scored over the widened span FRow0 to
                                                                                ' LRow0, the same as at the shallower levels.
                                                                                BadWordsVert(FRow0, LRow0, Col)
                                                                                If NumBadWords = 0 Then

                                                                                    'Score the play and record the play if successful.

                                                                                    ScoreVert(FRow0, LRow0, Col)
                                                                                    If CurScore > 0 Then

                                                                                        String1 = ""
                                                                                        For F4 = FRow0 To LRow0

                                                                                            String1 = String1 & Board(F4, Col).LETT
                                                                                        Next F4
                                                                                        PlayNum += 1
                                                                                        Plays(PlayNum).ROW = FRow0
                                                                                        Plays(PlayNum).COL = Col
                                                                                        Plays(PlayNum).WRD = String1
                                                                                        Plays(PlayNum).SCR = CurScore
                                                                                        Plays(PlayNum).DIR = "V"

                                                                                    End If
                                                                                End If
                                                                            End If
                                                                            ' Row5 is the next unused square after the fourth
                                                                            ' tile.
                                                                            Row5 = Row4

                                                                            'Find the next usable surface on the 5th spot.
                                                                            If Row5 < 11 Then
                                                                                Row5 += 1
                                                                                Do While Board(Row5, Col).USED And Row5 < 11
                                                                                    Row5 += 1
                                                                                Loop
                                                                            End If

                                                                            LetIn = True
                                                                            ' No fifth tile fits when the search ended on a used
                                                                            ' bottom square or Row4 is already 11.
                                                                            If Row5 = 11 And Board(Row5, Col).USED = True Then LetIn = False
                                                                            If Row5 = Row4 Then LetIn = False

                                                                            ' Row0 <= 7 allows five tiles.
                                                                            If Row0 <= 7 And LetIn Then

                                                                                ' LRow0 is recomputed from Row5, taking in letters
                                                                                ' just below the fifth tile.
                                                                                LRow0 = Row5
                                                                                If Row5 <> 11 Then
                                                                                    LRow0 += 1
                                                                                    Do While Board(LRow0, Col).USED And LRow0 < 11
                                                                                        LRow0 += 1
                                                                                    Loop
                                                                                End If
                                                                                If Board(LRow0, Col).USED = False Then LRow0 -= 1
                                                                                If LRow0 < Row5 Then LRow0 = Row5
                                                                                ' Fifth tile.
                                                                                For I5 = 1 To 7

                                                                                    L5 = PlayerTiles(Player, I5).LETT
                                                                                    PlayerTiles(Player, I5).LETT = " "
                                                                                    ' NumSpaces >= 5 requires five unused squares in the
                                                                                    ' column.
                                                                                    If L5 <> " " And NumSpaces >= 5 Then

                                                                                        PutWordVert(Row5, Col, L5)
                                                                                        String3 = ""
                                                                                        TrueIn = False
                                                                                        For F5 = FRow0 To LRow0

                                                                                            String3 = String3 & Board(F5, Col).LETT
                                                                                            If Board(F5, Col).USED = True Then TrueIn = True

                                                                                        Next F5
                                                                                        ' Gate on the five-tile span; on False this branch
                                                                                        ' stops here.
                                                                                        If MakeShorterList(String3) Then

                                                                                            If TrueIn Then

                                                                                                ' Cross words along the span are checked before
                                                                                                ' scoring, as at every level.
                                                                                                BadWordsVert(FRow0, LRow0, Col)
                                                                                                If NumBadWords = 0 Then

                                                                                                    'Score the play and record the play if successful.

                                                                                                    ScoreVert(FRow0, LRow0, Col)
                                                                                                    If CurScore > 0 Then

                                                                                                        String1 = ""
                                                                                                        For F5 = FRow0 To LRow0

                                                                                                            String1 = String1 & Board(F5, Col).LETT
                                                                                                        Next F5
                                                                                                        PlayNum += 1

                                                                                                        Plays(PlayNum).ROW = FRow0
                                                                                                        Plays(PlayNum).COL = Col
                                                                                                        Plays(PlayNum).WRD = String1
                                                                                                        Plays(PlayNum).SCR = CurScore
                                                                                                        Plays(PlayNum).DIR = "V"

                                                                                                    End If
                                                                                                End If
                                                                                            End If
                                                                                            ' Row6 is the next unused square after the fifth
                                                                                            ' tile.
                                                                                            Row6 = Row5

                                                                                            'Find the next usable surface on the 6th spot.
                                                                                            If Row6 < 11 Then
                                                                                                Row6 += 1
                                                                                                Do While Board(Row6, Col).USED And Row6 < 11
                                                                                                    Row6 += 1
                                                                                                Loop
                                                                                            End If

                                                                                            LetIn = True
                                                                                            ' No sixth tile fits when the search ended on a used
                                                                                            ' bottom square or Row5 is already 11.
                                                                                            If Row6 = 11 And Board(Row6, Col).USED = True Then LetIn = False
                                                                                            If Row6 = Row5 Then LetIn = False

                                                                                            ' Row0 <= 6 allows six tiles.
                                                                                            If Row0 <= 6 And LetIn Then

                                                                                                ' LRow0 is recomputed from Row6.
                                                                                                LRow0 = Row6
                                                                                                If Row6 <> 11 Then
                                                                                                    LRow0 += 1
                                                                                                    Do While Board(LRow0, Col).USED And LRow0 < 11
                                                                                                        LRow0 += 1
                                                                                                    Loop
                                                                                                End If
                                                                                                If Board(LRow0, Col).USED = False Then LRow0 -= 1
                                                                                                If LRow0 < Row6 Then LRow0 = Row6
                                                                                                ' Sixth tile.
                                                                                                For I6 = 1 To 7

                                                                                                    L6 = PlayerTiles(Player, I6).LETT
                                                                                                    PlayerTiles(Player, I6).LETT = " "
                                                                                                    ' NumSpaces >= 6 requires six unused squares in the
                                                                                                    ' column.
                                                                                                    If L6 <> " " And NumSpaces >= 6 Then

                                                                                                        PutWordVert(Row6, Col, L6)
                                                                                                        String3 = ""
                                                                                                        TrueIn = False
                                                                                                        For F6 = FRow0 To LRow0

                                                                                                            String3 = String3 & Board(F6, Col).LETT
                                                                                                            If Board(F6, Col).USED = True Then TrueIn = True

                                                                                                        Next F6
                                                                                                        ' Gate on the six-tile span; on False no seventh
                                                                                                        ' tile is tried under this one.
                                                                                                        If MakeShorterList(String3) Then

                                                                                                            If TrueIn Then

                                                                                                                BadWordsVert(FRow0, LRow0, Col)
                                                                                                                If NumBadWords = 0 Then

                                                                                                                    'Score the play and record the play if successful.

                                                                                                                    ScoreVert(FRow0, LRow0, Col)
                                                                                                                    If CurScore > 0 Then

                                                                                                                        String1 = ""
                                                                                                                        For F6 = FRow0 To LRow0

                                                                                                                            String1 = String1 & Board(F6, Col).LETT
                                                                                                                        Next F6
                                                                                                                        PlayNum += 1

                                                                                                                        Plays(PlayNum).ROW = FRow0
                                                                                                                        Plays(PlayNum).COL = Col
                                                                                                                        Plays(PlayNum).WRD = String1
                                                                                                                        Plays(PlayNum).SCR = CurScore
                                                                                                                        Plays(PlayNum).DIR = "V"

                                                                                                                    End If
                                                                                                                End If
                                                                                                            End If
                                                                                                            ' Row7 is the next unused square after the sixth
                                                                                                            ' tile, the last depth searched.
                                                                                                            Row7 = Row6

                                                                                                            'Find the next usable surface on the 7th spot.
                                                                                                            If Row7 < 11 Then
                                                                                                                Row7 += 1
                                                                                                                Do While Board(Row7, Col).USED And Row7 < 11
                                                                                                                    Row7 += 1
                                                                                                                Loop
                                                                                                            End If

                                                                                                            LetIn = True
                                                                                                            ' No seventh tile fits when the search ended on a
                                                                                                            ' used bottom square or Row6 is already 11.
                                                                                                            If Row7 = 11 And Board(Row7, Col).USED = True Then LetIn = False
                                                                                                            If Row7 = Row6 Then LetIn = False

                                                                                                            ' Row0 <= 5 allows seven tiles, the whole rack.
                                                                                                            If Row0 <= 5 And LetIn Then

                                                                                                                ' LRow0 is recomputed from Row7, taking in letters
                                                                                                                ' below the final tile.
                                                                                                                LRow0 = Row7
                                                                                                                If Row7 <> 11 Then
                                                                                                                    LRow0 += 1
                                                                                                                    Do While Board(LRow0, Col).USED And LRow0 < 11
                                                                                                                        LRow0 += 1
                                                                                                                    Loop
                                                                                                                End If

                                                                                                                If Board(LRow0, Col).USED = False Then LRow0 -= 1
                                                                                                                If LRow0 < Row7 Then LRow0 = Row7
                                                                                                                ' Seventh and deepest tile. Only the one slot not
                                                                                                                ' emptied by the six outer levels can pass the blank
                                                                                                                ' test.
                                                                                                                For I7 = 1 To 7

                                                                                                                    L7 = PlayerTiles(Player, I7).LETT
                                                                                                                    PlayerTiles(Player, I7).LETT = " "
                                                                                                                    ' NumSpaces >= 7 requires seven unused squares in
                                                                                                                    ' the column.
                                                                                                                    If L7 <> " " And NumSpaces >= 7 Then

                                                                                                                        PutWordVert(Row7, Col, L7)
                                                                                                                        String3 = ""
                                                                                                                        TrueIn = False
                                                                                                                        For F7 = FRow0 To LRow0

                                                                                                                            String3 = String3 & Board(F7, Col).LETT
                                                                                                                            If Board(F7, Col).USED = True Then TrueIn = True

                                                                                                                        Next F7

                                                                                                                        ' At this depth nothing is searched below, so a
                                                                                                                        ' False from MakeShorterList only skips scoring.
                                                                                                                        If MakeShorterList(String3) Then

                                                                                                                            If TrueIn Then

                                                                                                                                ' Same check, score and record steps as the
                                                                                                                                ' shallower levels, over the full span of all seven
                                                                                                                                ' tiles.
                                                                                                                                BadWordsVert(FRow0, LRow0, Col)
                                                                                                                                If NumBadWords = 0 Then

                                                                                                                                    'Score the play and record the play if successful.

                                                                                                                                    ScoreVert(FRow0, LRow0, Col)
                                                                                                                                    If CurScore > 0 Then

                                                                                                                                        String1 = ""
                                                                                                                                        For F7 = FRow0 To LRow0

                                                                                                                                            String1 = String1 & Board(F7, Col).LETT
                                                                                                                                        Next F7
                                                                                                                                        PlayNum += 1

                                                                                                                                        Plays(PlayNum).ROW = FRow0
                                                                                                                                        Plays(PlayNum).COL = Col
                                                                                                                                        Plays(PlayNum).WRD = String1
                                                                                                                                        Plays(PlayNum).SCR = CurScore
                                                                                                                                        Plays(PlayNum).DIR = "V"

                                                                                                                                    End If
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                        End If

                                                                                                                        ' Called with the same row and letter given to
                                                                                                                        ' PutWordVert. It runs whether or not the span
                                                                                                                        ' passed its checks, so each placed tile is lifted
                                                                                                                        ' before its slot is refilled and the next slot is
                                                                                                                        ' tried.
                                                                                                                        RemoveWordVert(Row7, Col, L7)

                                                                                                                    End If

                                                                                                                    ' The slot is refilled only after its tile is off
                                                                                                                    ' the board, so sibling placements and outer levels
                                                                                                                    ' can use the letter again.
                                                                                                                    PlayerTiles(Player, I7).LETT = L7

                                                                                                                Next I7
                                                                                                                ' The deeper search moved LRow0; the word of the tile before Row7 ends on the row above Row7.
                                                                                                                LRow0 = Row7 - 1

                                                                                                            End If


                                                                                                        End If

                                                                                                        ' The sixth tile comes off only after every
                                                                                                        ' seventh-tile placement under it has been lifted,
                                                                                                        ' keeping board changes in last-placed,
                                                                                                        ' first-removed order.
                                                                                                        RemoveWordVert(Row6, Col, L6)

                                                                                                    End If

                                                                                                    ' Refill the sixth slot for the next sibling at this
                                                                                                    ' depth.
                                                                                                    PlayerTiles(Player, I6).LETT = L6

                                                                                                Next I6
                                                                                                ' The deeper search moved LRow0; the word of the tile before Row6 ends on the row above Row6.
                                                                                                LRow0 = Row6 - 1

                                                                                            End If

                                                                                        End If

                                                                                        ' Lift the fifth tile after its whole subtree has
                                                                                        ' run.
                                                                                        RemoveWordVert(Row5, Col, L5)

                                                                                    End If

                                                                                    ' Refill the fifth slot.
                                                                                    PlayerTiles(Player, I5).LETT = L5

                                                                                Next I5
                                                                                ' The deeper search moved LRow0; the word of the tile before Row5 ends on the row above Row5.
                                                                                LRow0 = Row5 - 1

                                                                            End If

                                                                        End If

                                                                        ' Lift the fourth tile after its whole subtree has
                                                                        ' run.
                                                                        RemoveWordVert(Row4, Col, L4)

                                                                    End If

                                                                    ' Refill the fourth slot.
                                                                    PlayerTiles(Player, I4).LETT = L4

                                                                Next I4
                                                                ' The deeper search moved LRow0; the word of the tile before Row4 ends on the row above Row4.
                                                                LRow0 = Row4 - 1

                                                            End If

                                                        End If

                                                        ' Lift the third tile, whether it was pruned by
                                                        ' MakeShorterList or searched fully.
                                                        RemoveWordVert(Row3, Col, L3)

                                                    End If

                                                    ' Refill the third slot.
                                                    PlayerTiles(Player, I3).LETT = L3

                                                Next I3
                                                ' The deeper search moved LRow0; the word of the tile before Row3 ends on the row above Row3.
                                                LRow0 = Row3 - 1

                                            End If
                                        End If

                                        ' Lift the second tile. This runs both after a False from
                                        ' MakeShortList and after the full search below it.
                                        RemoveWordVert(Row2, Col, L2)
                                    End If

                                    ' Refill the second slot, including slots that were skipped as
                                    ' blank, which simply get their own value back.
                                    PlayerTiles(Player, I2).LETT = L2

                                Next I2

                            End If

                            ' The first tile comes off only after every second-tile placement,
                            ' when Row0 has room for a second tile.
                            RemoveWordVert(Row0, Col, L1)

                        End If

                        ' Refill the first slot, leaving the rack as it was before this slot was
                        ' tried.
                        PlayerTiles(Player, I1).LETT = L1

                    Next I1

                End If

100:
                ' Label 100 is also reached by the GoTo when a start row has nothing in reach. The
                ' next pass skips any letters below the new Row0 before testing it.
                Row0 += 1

            Loop

        Next Col

    End Sub

End Module
