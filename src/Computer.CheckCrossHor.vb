' Searches every row for horizontal placements of one to seven of the current player's rack
' letters, and adds each placement that scores to Plays with direction "H". Columns form a ring of
' 80: every move along a row steps by the row's spacing Fact and wraps past 80 to 1, or below 1 to
' 80. For each empty start cell that can join USED cells, seven nested levels each put one rack
' letter into the next free cell with PutWordHor. Each level then reads the whole run from FCol0
' to LCol0, filters it with MakeShortList or MakeShorterList, checks it with BadWordsHor, scores
' it with ScoreHor and records it. After its deeper levels finish, each level takes its letter off
' with RemoveWordHor and writes the letter back to the rack slot it blanked. Apart from the loop
' counters, every variable is declared outside this method, so the called routines read and change
' the same board, rack, span ends and play list.
Option Strict On
Option Explicit On
Option Infer Off

Partial Module Computer

    ''' <summary>
    ''' Plays are appended from PlayNum + 1 onward and PlayNum is never reset here, so entries
    ''' already in Plays when this is called are kept. The board and rack are only changed inside
    ''' each level's put and take-off pair.
    ''' </summary>
    Public Sub CheckCrossHor()

        ' Cleared before any row is searched, and cleared again before each single-tile word
        ' check.
        NShortList = 0
        ' Rows 1 to 11 are searched one after another, each with its own spacing between cells.
        For Row As Integer = 1 To 11
            ' Fact is the column distance between neighbouring cells in the row. Row 1 uses every
            ' 16th column, so it holds Int(80 / 16) = 5 cells. Row 11 uses every column and holds
            ' 80. Every walk left or right below adds or subtracts Fact and then wraps into 1..80.
            Select Case Row
                Case 1 : Fact = 16
                Case 2 : Fact = 8
                Case 3 : Fact = 4
                Case 4 : Fact = 4
                Case 5 : Fact = 4
                Case 6 : Fact = 2
                Case 7 : Fact = 2
                Case 8 : Fact = 2
                Case 9 : Fact = 2
                Case 10 : Fact = 2
                Case 11 : Fact = 1
            End Select
            ' Each C is a candidate cell for the first rack letter. C advances by Factor(Row)
            ' across the 80 columns.
            For C As Integer = 1 To 80 Step Factor(Row)
                ' Both counters restart for every candidate C. NumLoops is only increased when a
                ' play is recorded at the seven-tile level, so it counts those plays for the
                ' current C.
                NumLoops = 0
                NumSpaces = 0
                ' Scans all 80 positions of the row, whatever the spacing. A position counts when
                ' it is not USED and its LETT is not empty.
                For Pos As Integer = 1 To 80
                    If Not Board(Row, Pos).USED And Board(Row, Pos).LETT <> "" Then NumSpaces += 1
                Next
                ' Exit For leaves the C loop and moves on to the next row. With fewer than 2 free
                ' cells the row is skipped. A count equal to Int(80 / Fact), for example 5 in row
                ' 1 or 80 in row 11, matches the number of cells at that spacing, so the row has
                ' no USED cell to build on. The board is back in its starting state for each C, so
                ' the first C already decides this for the whole row.
                If NumSpaces < 2 Or NumSpaces = Int(80 / Fact) Then Exit For
                ' Only a cell whose LETT is a single space is empty and can take the first letter.
                If Board(Row, C).LETT <> " " Then Continue For
                ' FCol0 walks left from C over USED cells to find where the word starts. Example
                ' with Fact 4 and C 20: if 16 and 12 are USED and 8 is not, FCol0 moves 16, 12, 8,
                ' stops, and then comes back to 12. Wrap example: C 2 with Fact 4 gives -2, which
                ' becomes 78.
                FCol0 = C - Fact
                If FCol0 < 1 Then FCol0 += 80
                ' Ends on the first cell to the left that is not USED, which is the cell just
                ' before the word.
                While Board(Row, FCol0).USED
                    FCol0 -= Fact
                    If FCol0 < 1 Then FCol0 += 80
                End While
                ' Once the While loop ends, this cell is not USED. One step right gives the first
                ' cell of the word, which is C itself when the left neighbour is free.
                If Not Board(Row, FCol0).USED Then
                    FCol0 += Fact
                    If FCol0 > 80 Then FCol0 -= 80
                End If
                ' LetIn becomes True when any USED cell lies between C and C + 7 * Fact. Example:
                ' with Fact 4 and C 10, cells 10, 14, ... 38 are looked at.
                LetIn = False
                LCol = C + (7 * Fact)
                If LCol < Col Then LCol += 80
                For Pos As Integer = C To LCol Step Factor(Row)
                    J = Pos
                    ' In row 1, C + 7 * 16 can reach 192, so one subtraction is not enough. The
                    ' While loop subtracts 80 until the column is in range, for example 192, then
                    ' 112, then 32.
                    While J > 80 : J -= 80 : End While
                    If Board(Row, J).USED Then LetIn = True
                Next
                ' Skips a C that has no USED cell within reach on the right and none directly on
                ' the left (FCol0 = C). A word started there could not join any tile already on
                ' the board.
                If Not LetIn And FCol0 = C Then Continue For
                ' I1 walks the seven rack slots of Player. Each slot is tried as the first letter.
                I1 = 0
                Do
                    I1 += 1
                    ' The slot is blanked while its letter is out. Deeper levels skip blank slots,
                    ' so the same tile cannot be placed twice. A slot that is already blank yields
                    ' " " and is passed over.
                    L1 = PlayerTiles(Player, I1).LETT : PlayerTiles(Player, I1).LETT = " "
                    If L1 <> " " Then
                        ' LCol0 becomes the last cell of the USED run directly right of C, or C
                        ' itself when the next cell is free. Example with Fact 2 and C 30: if 32
                        ' and 34 are USED and 36 is not, LCol0 walks to 36 and comes back to 34.
                        LCol0 = C + Fact
                        If LCol0 > 80 Then LCol0 -= 80
                        While Board(Row, LCol0).USED
                            LCol0 += Fact
                            If LCol0 > 80 Then LCol0 -= 80
                        End While
                        If Not Board(Row, LCol0).USED Then
                            LCol0 -= Fact
                            If LCol0 < 1 Then LCol0 += 80
                        End If
                        ' The letter stays on the board at C through all deeper levels.
                        ' RemoveWordHor takes it off only after the whole search below this letter
                        ' is done.
                        PutWordHor(Row, C, L1)
                        ' String3 and TrueIn are cleared here. They are only built and read from
                        ' the second letter on.
                        String3 = ""
                        TrueIn = False
                        ' A lone letter with free cells on both sides (FCol0 = LCol0 = C) forms no
                        ' word and is not checked. In any other case the run from FCol0 to LCol0
                        ' includes USED cells.
                        If FCol0 <> C Or LCol0 <> C Then
                            ' Both list counts are cleared so that no list left from another
                            ' position is in force when this word is checked.
                            NShortList = 0
                            NShorterList = 0
                            ' BadWordsHor leaves its count in NumBadWords for the run FCol0..LCol0
                            ' of Row. Only a count of zero leads on to scoring.
                            BadWordsHor(FCol0, LCol0, Row)
                            If NumBadWords = 0 Then
                                ' ScoreHor leaves the result in CurScore. A placement scoring zero
                                ' or less is not recorded.
                                ScoreHor(FCol0, LCol0, Row)
                                If CurScore > 0 Then
                                    String1 = ""
                                    ' LCol01 is a working copy, so wrapping can be unfolded
                                    ' without moving LCol0. Example: with FCol0 78, LCol0 2 and a
                                    ' step of 1, the end becomes 82. The loop then reads 78, 79,
                                    ' 80, 81 as 1, and 82 as 2.
                                    LCol01 = LCol0
                                    If LCol01 < FCol0 Then LCol01 += 80
                                    For Pos As Integer = FCol0 To LCol01 Step Factor(Row)
                                        ' Col is shared. After this loop it holds the word's last
                                        ' cell, and that value is read again when LCol is set for
                                        ' the next C.
                                        Col = Pos
                                        If Col > 80 Then Col -= 80
                                        String1 = String1 & Board(Row, Col).LETT
                                    Next
                                    ' Each play takes the next Plays index. It holds the row, the
                                    ' start cell FCol0, the whole word as it reads on the board
                                    ' including USED letters, CurScore, and the direction "H".
                                    PlayNum += 1
                                    Plays(PlayNum).ROW = Row
                                    Plays(PlayNum).COL = FCol0
                                    Plays(PlayNum).WRD = String1
                                    Plays(PlayNum).SCR = CurScore
                                    Plays(PlayNum).DIR = "H"
                                End If
                            End If
                        End If
                        ' A second letter is tried only with more than two free cells in the row.
                        ' Each deeper level needs one more: NumSpaces > 3 for the third letter,
                        ' and so on up to NumSpaces > 7 for the seventh.
                        If NumSpaces > 2 Then
                            ' Col2 is the first cell right of C that is not USED, jumping over any
                            ' run of USED cells in between. The second letter goes there.
                            Col2 = C + Fact
                            If Col2 > 80 Then Col2 -= 80
                            While Board(Row, Col2).USED
                                Col2 += Fact
                                If Col2 > 80 Then Col2 -= 80
                            End While
                            ' LCol0 is recomputed as the end of the USED run after Col2. The span
                            ' now covers FCol0 through the second letter and any tiles touching it
                            ' on the right.
                            LCol0 = Col2 + Fact
                            If LCol0 > 80 Then LCol0 -= 80
                            While Board(Row, LCol0).USED
                                LCol0 += Fact
                                If LCol0 > 80 Then LCol0 -= 80
                            End While
                            If Not Board(Row, LCol0).USED Then
                                LCol0 -= Fact
                                If LCol0 < 1 Then LCol0 += 80
                            End If
                            ' I2 walks the rack again. The slot that supplied L1 is blank now and
                            ' is skipped.
                            I2 = 0
                            Do
                                I2 += 1
                                L2 = PlayerTiles(Player, I2).LETT : PlayerTiles(Player, I2).LETT = " "
                                If L2 <> " " Then
                                    ' The second letter is put at Col2 and stays there through the
                                    ' third and deeper levels.
                                    PutWordHor(Row, Col2, L2)
                                    String3 = ""
                                    TrueIn = False
                                    ' Working copies of the span ends. LCol01 gets 80 added when
                                    ' the span wraps, so the loop below always runs forward.
                                    Fcol01 = FCol0
                                    LCol01 = LCol0
                                    If Fcol01 > LCol01 Then LCol01 += 80
                                    ' Builds String3 from every letter between FCol0 and LCol0,
                                    ' placed or USED. TrueIn becomes True as soon as one cell in
                                    ' the span is USED.
                                    For Pos As Integer = Fcol01 To LCol01 Step Factor(Row)
                                        J = Pos
                                        If J > 80 Then J -= 80
                                        String3 = String3 & Board(Row, J).LETT
                                        If Board(Row, J).USED Then TrueIn = True
                                    Next
                                    ' When MakeShortList returns False, this span is not checked
                                    ' and no third letter is tried after this second letter, which
                                    ' cuts off the whole branch.
                                    If MakeShortList(String3) Then
                                        ' A ShorterList left by a deeper tile or an earlier search holds another prefix,
                                        ' so the words here are checked against ShortList and the full list only.
                                        NShorterList = 0
                                        ' Only a span that takes in a USED cell is checked and
                                        ' scored.
                                        If TrueIn Then
                                            ' The check is skipped when the span runs exactly from
                                            ' C to Col2. The span must reach left of C or right of
                                            ' Col2.
                                            If FCol0 <> C Or LCol0 <> Col2 Then
                                                BadWordsHor(FCol0, LCol0, Row)
                                                If NumBadWords = 0 Then
                                                    ScoreHor(FCol0, LCol0, Row)
                                                    If CurScore > 0 Then
                                                        String1 = ""
                                                        LCol01 = LCol0
                                                        If LCol01 < FCol0 Then LCol01 += 80
                                                        For Pos As Integer = FCol0 To LCol01 Step Factor(Row)
                                                            Col = Pos
                                                            If Col > 80 Then Col -= 80
                                                            String1 = String1 & Board(Row, Col).LETT
                                                        Next
                                                        PlayNum += 1
                                                        Plays(PlayNum).ROW = Row
                                                        Plays(PlayNum).COL = FCol0
                                                        Plays(PlayNum).WRD = String1
                                                        Plays(PlayNum).SCR = CurScore
                                                        Plays(PlayNum).DIR = "H"
                                                    End If
                                                End If
                                            End If
                                        End If
                                        ' A third letter needs more than three free cells in the
                                        ' row.
                                        If NumSpaces > 3 Then
                                            ' Col3 is the first cell after Col2 that is not USED.
                                            ' Any USED run right after the second letter is
                                            ' jumped.
                                            Col3 = Col2 + Fact
                                            If Col3 > 80 Then Col3 -= 80
                                            While Board(Row, Col3).USED
                                                Col3 += Fact
                                                If Col3 > 80 Then Col3 -= 80
                                            End While
                                            ' LCol0 now ends the USED run after Col3. Example with
                                            ' Fact 2 and Col3 20: if 22 is USED and 24 is not,
                                            ' LCol0 is 22.
                                            LCol0 = Col3 + Fact
                                            If LCol0 > 80 Then LCol0 -= 80
                                            While Board(Row, LCol0).USED
                                                LCol0 += Fact
                                                If LCol0 > 80 Then LCol0 -= 80
                                            End While
                                            If Not Board(Row, LCol0).USED Then
                                                LCol0 -= Fact
                                                If LCol0 < 1 Then LCol0 += 80
                                            End If
                                            ' I3 tries each slot. The slots holding L1 and L2 are
                                            ' blank and are passed over.
                                            I3 = 0
                                            Do
                                                I3 += 1
                                                L3 = PlayerTiles(Player, I3).LETT : PlayerTiles(Player, I3).LETT = " "
                                                If L3 <> " " Then
                                                    ' The third letter is put at Col3 and stays there
                                                    ' until the deeper search below it returns.
                                                    PutWordHor(Row, Col3, L3)
                                                    String3 = ""
                                                    TrueIn = False
                                                    ' The span from FCol0 to the new LCol0 is read
                                                    ' again. It now includes all three placed letters
                                                    ' and the USED cells among and beside them.
                                                    Fcol01 = FCol0
                                                    LCol01 = LCol0
                                                    If Fcol01 > LCol01 Then LCol01 += 80
                                                    For Pos As Integer = Fcol01 To LCol01 Step Factor(Row)
                                                        J = Pos
                                                        If J > 80 Then J -= 80
                                                        String3 = String3 & Board(Row, J).LETT
                                                        If Board(Row, J).USED Then TrueIn = True
                                                    Next
                                                    ' From the third letter on, the span is filtered
                                                    ' with MakeShorterList instead. A False result ends
                                                    ' this branch, so no fourth letter is tried after
                                                    ' this third one.
                                                    If MakeShorterList(String3) Then
                                                        If TrueIn Then
                                                            ' At this level and below, a span is checked
                                                            ' whenever it holds a USED cell. There is no extra
                                                            ' test on where it starts or ends.
                                                            BadWordsHor(FCol0, LCol0, Row)
                                                            If NumBadWords = 0 Then
                                                                ScoreHor(FCol0, LCol0, Row)
                                                                If CurScore > 0 Then
                                                                    String1 = ""
                                                                    LCol01 = LCol0
                                                                    If LCol01 < FCol0 Then LCol01 += 80
                                                                    For Pos As Integer = FCol0 To LCol01 Step Factor(Row)
                                                                        Col = Pos
                                                                        If Col > 80 Then Col -= 80
                                                                        String1 = String1 & Board(Row, Col).LETT
                                                                    Next
                                                                    ' Recorded the same way as at the first two levels,
                                                                    ' with FCol0 as the start and the full run as the
                                                                    ' word.
                                                                    PlayNum += 1
                                                                    Plays(PlayNum).ROW = Row
                                                                    Plays(PlayNum).COL = FCol0
                                                                    Plays(PlayNum).WRD = String1
                                                                    Plays(PlayNum).SCR = CurScore
                                                                    Plays(PlayNum).DIR = "H"
                                                                End If
                                                            End If
                                                        End If
                                                        ' A fourth letter needs more than four free cells in
                                                        ' the row.
                                                        If NumSpaces > 4 Then
                                                            ' Col4 is the next cell after Col3 that is not USED,
                                                            ' skipping USED cells between them.
                                                            Col4 = Col3 + Fact
                                                            If Col4 > 80 Then Col4 -= 80
                                                            While Board(Row, Col4).USED
                                                                Col4 += Fact
                                                                If Col4 > 80 Then Col4 -= 80
                                                            End While
                                                            ' LCol0 is moved to the end of the USED run after
                                                            ' Col4, so the span grows to include the fourth
                                                            ' letter and its right neighbours.
                                                            LCol0 = Col4 + Fact
                                                            If LCol0 > 80 Then LCol0 -= 80
                                                            While Board(Row, LCol0).USED
                                                                LCol0 += Fact
                                                                If LCol0 > 80 Then LCol0 -= 80
                                                            End While
                                                            If Not Board(Row, LCol0).USED Then
                                                                LCol0 -= Fact
                                                                If LCol0 < 1 Then LCol0 += 80
                                                            End If
                                                            ' I4 tries each of the seven slots. The three slots
                                                            ' already in use are blank.
                                                            I4 = 0
                                                            Do
                                                                I4 += 1
                                                                L4 = PlayerTiles(Player, I4).LETT : PlayerTiles(Player, I4).LETT = " "
                                                                If L4 <> " " Then
                                                                    ' The fourth letter is put at Col4 before its span
                                                                    ' is read.
                                                                    PutWordHor(Row, Col4, L4)
                                                                    String3 = ""
                                                                    TrueIn = False
                                                                    ' Copies of FCol0 and LCol0. The end is unfolded
                                                                    ' past 80 when the span wraps, for example 76 to 4
                                                                    ' becomes 76 to 84.
                                                                    Fcol01 = FCol0
                                                                    LCol01 = LCol0
                                                                    If Fcol01 > LCol01 Then LCol01 += 80
                                                                    For Pos As Integer = Fcol01 To LCol01 Step Factor(Row)
                                                                        J = Pos
                                                                        If J > 80 Then J -= 80
                                                                        String3 = String3 & Board(Row, J).LETT
                                                                        If Board(Row, J).USED Then TrueIn = True
                                                                    Next
                                                                    ' MakeShorterList filters the four-letter span. Only
                                                                    ' on True is the span checked and a fifth letter
                                                                    ' tried.
                                                                    If MakeShorterList(String3) Then
                                                                        If TrueIn Then
                                                                            ' BadWordsHor checks the same FCol0..LCol0 span that
                                                                            ' String3 was read from.
                                                                            BadWordsHor(FCol0, LCol0, Row)
                                                                            If NumBadWords = 0 Then
                                                                                ScoreHor(FCol0, LCol0, Row)
                                                                                If CurScore > 0 Then
                                                                                    String1 = ""
                                                                                    LCol01 = LCol0
                                                                                    If LCol01 < FCol0 Then LCol01 += 80
                                                                                    For Pos As Integer = FCol0 To LCol01 Step Factor(Row)
                                                                                        Col = Pos
                                                                                        If Col > 80 Then Col -= 80
                                                                                        String1 = String1 & Board(Row, Col).LETT
                                                                                    Next
                                                                                    ' A scoring four-letter placement is appended after
                                                                                    ' all plays found so far.
                                                                                    PlayNum += 1
                                                                                    Plays(PlayNum).ROW = Row
                                                                                    Plays(PlayNum).COL = FCol0
                                                                                    Plays(PlayNum).WRD = String1
                                                                                    Plays(PlayNum).SCR = CurScore
                                                                                    Plays(PlayNum).DIR = "H"
                                                                                End If
                                                                            End If
                                                                        End If
                                                                        ' A fifth letter needs more than five free cells in
                                                                        ' the row.
                                                                        If NumSpaces > 5 Then
                                                                            ' Col5 is the first cell after Col4 that is not
                                                                            ' USED.
                                                                            Col5 = Col4 + Fact
                                                                            If Col5 > 80 Then Col5 -= 80
                                                                            While Board(Row, Col5).USED
                                                                                Col5 += Fact
                                                                                If Col5 > 80 Then Col5 -= 80
                                                                            End While
                                                                            ' LCol0 becomes the last USED cell after Col5, or
                                                                            ' Col5 itself when the next cell is free.
                                                                            LCol0 = Col5 + Fact
                                                                            If LCol0 > 80 Then LCol0 -= 80
                                                                            While Board(Row, LCol0).USED
                                                                                LCol0 += Fact
                                                                                If LCol0 > 80 Then LCol0 -= 80
                                                                            End While
                                                                            If Not Board(Row, LCol0).USED Then
                                                                                LCol0 -= Fact
                                                                                If LCol0 < 1 Then LCol0 += 80
                                                                            End If
                                                                            ' I5 loops over the rack. Four of the slots are
                                                                            ' blank at this point.
                                                                            I5 = 0
                                                                            Do
                                                                                I5 += 1
                                                                                L5 = PlayerTiles(Player, I5).LETT : PlayerTiles(Player, I5).LETT = " "
                                                                                If L5 <> " " Then
                                                                                    ' The fifth letter is put at Col5 and is taken off
                                                                                    ' again after the sixth and seventh levels under it
                                                                                    ' finish.
                                                                                    PutWordHor(Row, Col5, L5)
                                                                                    String3 = ""
                                                                                    TrueIn = False
                                                                                    ' The span is read again from the unchanged start
                                                                                    ' FCol0 to the end just found.
                                                                                    Fcol01 = FCol0
                                                                                    LCol01 = LCol0
                                                                                    If Fcol01 > LCol01 Then LCol01 += 80
                                                                                    For Pos As Integer = Fcol01 To LCol01 Step Factor(Row)
                                                                                        J = Pos
                                                                                        If J > 80 Then J -= 80
                                                                                        String3 = String3 & Board(Row, J).LETT
                                                                                        If Board(Row, J).USED Then TrueIn = True
                                                                                    Next
                                                                                    ' MakeShorterList filters the five-letter span.
                                                                                    ' False ends the branch here.
                                                                                    If MakeShorterList(String3) Then
                                                                                        If TrueIn Then
                                                                                            ' Only a span holding a USED cell reaches this
                                                                                            ' check. A zero NumBadWords then leads to scoring.
                                                                                            BadWordsHor(FCol0, LCol0, Row)
                                                                                            If NumBadWords = 0 Then
                                                                                                ScoreHor(FCol0, LCol0, Row)
                                                                                                If CurScore > 0 Then
                                                                                                    String1 = ""
                                                                                                    LCol01 = LCol0
                                                                                                    If LCol01 < FCol0 Then LCol01 += 80
                                                                                                    For Pos As Integer = FCol0 To LCol01 Step Factor(Row)
                                                                                                        Col = Pos
                                                                                                        If Col > 80 Then Col -= 80
                                                                                                        String1 = String1 & Board(Row, Col).LETT
                                                                                                    Next
                                                                                                    ' The five-letter placement is stored with its start
                                                                                                    ' FCol0, which has not moved since C was chosen.
                                                                                                    PlayNum += 1
                                                                                                    Plays(PlayNum).ROW = Row
                                                                                                    Plays(PlayNum).COL = FCol0
                                                                                                    Plays(PlayNum).WRD = String1
                                                                                                    Plays(PlayNum).SCR = CurScore
                                                                                                    Plays(PlayNum).DIR = "H"
                                                                                                End If
                                                                                            End If
                                                                                        End If
                                                                                        ' A sixth letter needs more than six free cells in
                                                                                        ' the row.
                                                                                        If NumSpaces > 6 Then
                                                                                            ' Col6 is the first cell after Col5 that is not
                                                                                            ' USED, wrapping past 80.
                                                                                            Col6 = Col5 + Fact
                                                                                            If Col6 > 80 Then Col6 -= 80
                                                                                            While Board(Row, Col6).USED
                                                                                                Col6 += Fact
                                                                                                If Col6 > 80 Then Col6 -= 80
                                                                                            End While
                                                                                            ' LCol0 now ends the USED run after Col6.
                                                                                            LCol0 = Col6 + Fact
                                                                                            If LCol0 > 80 Then LCol0 -= 80
                                                                                            While Board(Row, LCol0).USED
                                                                                                LCol0 += Fact
                                                                                                If LCol0 > 80 Then LCol0 -= 80
                                                                                            End While
                                                                                            If Not Board(Row, LCol0).USED Then
                                                                                                LCol0 -= Fact
                                                                                                If LCol0 < 1 Then LCol0 += 80
                                                                                            End If
                                                                                            ' I6 loops over the rack. Only the slots not yet
                                                                                            ' placed still hold letters.
                                                                                            I6 = 0
                                                                                            Do
                                                                                                I6 += 1
                                                                                                L6 = PlayerTiles(Player, I6).LETT : PlayerTiles(Player, I6).LETT = " "
                                                                                                If L6 <> " " Then
                                                                                                    ' The sixth letter is put at Col6 before its span is
                                                                                                    ' read.
                                                                                                    PutWordHor(Row, Col6, L6)
                                                                                                    String3 = ""
                                                                                                    TrueIn = False
                                                                                                    ' Wrapped spans are unfolded the same way as at the
                                                                                                    ' levels above.
                                                                                                    Fcol01 = FCol0
                                                                                                    LCol01 = LCol0
                                                                                                    If Fcol01 > LCol01 Then LCol01 += 80
                                                                                                    For Pos As Integer = Fcol01 To LCol01 Step Factor(Row)
                                                                                                        J = Pos
                                                                                                        If J > 80 Then J -= 80
                                                                                                        String3 = String3 & Board(Row, J).LETT
                                                                                                        If Board(Row, J).USED Then TrueIn = True
                                                                                                    Next
                                                                                                    ' MakeShorterList filters the six-letter span. A
                                                                                                    ' seventh letter is only tried when it returns True.
                                                                                                    If MakeShorterList(String3) Then
                                                                                                        If TrueIn Then
                                                                                                            ' The six-letter span gets the same BadWordsHor and
                                                                                                            ' ScoreHor checks as the shorter ones.
                                                                                                            BadWordsHor(FCol0, LCol0, Row)
                                                                                                            If NumBadWords = 0 Then
                                                                                                                ScoreHor(FCol0, LCol0, Row)
                                                                                                                If CurScore > 0 Then
                                                                                                                    String1 = ""
                                                                                                                    LCol01 = LCol0
                                                                                                                    If LCol01 < FCol0 Then LCol01 += 80
                                                                                                                    For Pos As Integer = FCol0 To LCol01 Step Factor(Row)
                                                                                                                        Col = Pos
                                                                                                                        If Col > 80 Then Col -= 80
                                                                                                                        String1 = String1 & Board(Row, Col).LETT
                                                                                                                    Next
                                                                                                                    ' Stored like every other play, with direction "H".
                                                                                                                    PlayNum += 1
                                                                                                                    Plays(PlayNum).ROW = Row
                                                                                                                    Plays(PlayNum).COL = FCol0
                                                                                                                    Plays(PlayNum).WRD = String1
                                                                                                                    Plays(PlayNum).SCR = CurScore
                                                                                                                    Plays(PlayNum).DIR = "H"
                                                                                                                End If
                                                                                                            End If
                                                                                                        End If
                                                                                                        ' The seventh and last letter needs more than seven
                                                                                                        ' free cells in the row.
                                                                                                        If NumSpaces > 7 Then
                                                                                                            ' Col7 is the first cell after Col6 that is not
                                                                                                            ' USED.
                                                                                                            Col7 = Col6 + Fact
                                                                                                            If Col7 > 80 Then Col7 -= 80
                                                                                                            While Board(Row, Col7).USED
                                                                                                                Col7 += Fact
                                                                                                                If Col7 > 80 Then Col7 -= 80
                                                                                                            End While
                                                                                                            ' LCol0 ends the USED run after Col7. Nothing deeper
                                                                                                            ' changes it inside this loop.
                                                                                                            LCol0 = Col7 + Fact
                                                                                                            If LCol0 > 80 Then LCol0 -= 80
                                                                                                            While Board(Row, LCol0).USED
                                                                                                                LCol0 += Fact
                                                                                                                If LCol0 > 80 Then LCol0 -= 80
                                                                                                            End While
                                                                                                            If Not Board(Row, LCol0).USED Then
                                                                                                                LCol0 -= Fact
                                                                                                                If LCol0 < 1 Then LCol0 += 80
                                                                                                            End If
                                                                                                            ' I7 loops over the rack. By now six slots are
                                                                                                            ' blank, so at most one letter is left to place.
                                                                                                            I7 = 0
                                                                                                            Do
                                                                                                                I7 += 1
                                                                                                                L7 = PlayerTiles(Player, I7).LETT : PlayerTiles(Player, I7).LETT = " "
                                                                                                                If L7 <> " " Then
                                                                                                                    ' The seventh letter is put at Col7. The board now
                                                                                                                    ' holds all the letters of this branch.
                                                                                                                    PutWordHor(Row, Col7, L7)
                                                                                                                    String3 = ""
                                                                                                                    TrueIn = False
                                                                                                                    ' The span is read from FCol0 through the seventh
                                                                                                                    ' letter and any USED cells touching it.
                                                                                                                    Fcol01 = FCol0
                                                                                                                    LCol01 = LCol0
                                                                                                                    If Fcol01 > LCol01 Then LCol01 += 80
                                                                                                                    For Pos As Integer = Fcol01 To LCol01 Step Factor(Row)
                                                                                                                        J = Pos
                                                                                                                        If J > 80 Then J -= 80
                                                                                                                        String3 = String3 & Board(Row, J).LETT
                                                                                                                        If Board(Row, J).USED Then TrueIn = True
                                                                                                                    Next
                                                                                                                    ' MakeShorterList filters the seven-letter span.
                                                                                                                    ' There is no deeper level, so False only skips this
                                                                                                                    ' span.
                                                                                                                    If MakeShorterList(String3) Then
                                                                                                                        If TrueIn Then
                                                                                                                            BadWordsHor(FCol0, LCol0, Row)
                                                                                                                            If NumBadWords = 0 Then
                                                                                                                                ScoreHor(FCol0, LCol0, Row)
                                                                                                                                If CurScore > 0 Then
                                                                                                                                    String1 = ""
                                                                                                                                    LCol01 = LCol0
                                                                                                                                    If LCol01 < FCol0 Then LCol01 += 80
                                                                                                                                    For Pos As Integer = FCol0 To LCol01 Step Factor(Row)
                                                                                                                                        Col = Pos
                                                                                                                                        If Col > 80 Then Col -= 80
                                                                                                                                        String1 = String1 & Board(Row, Col).LETT
                                                                                                                                    Next
                                                                                                                                    ' Counts the seven-letter plays recorded for the
                                                                                                                                    ' current C.
                                                                                                                                    NumLoops += 1
                                                                                                                                    PlayNum += 1
                                                                                                                                    Plays(PlayNum).ROW = Row
                                                                                                                                    Plays(PlayNum).COL = FCol0
                                                                                                                                    Plays(PlayNum).WRD = String1
                                                                                                                                    Plays(PlayNum).SCR = CurScore
                                                                                                                                    Plays(PlayNum).DIR = "H"
                                                                                                                                End If
                                                                                                                            End If
                                                                                                                        End If
                                                                                                                    End If
                                                                                                                    ' Takes the seventh letter off before the next slot
                                                                                                                    ' is tried, so that letter goes into an empty Col7.
                                                                                                                    RemoveWordHor(Row, Col7, L7)
                                                                                                                End If
                                                                                                                ' Puts the letter back in its slot. For a slot that
                                                                                                                ' was already blank this writes the space back
                                                                                                                ' unchanged.
                                                                                                                PlayerTiles(Player, I7).LETT = L7
                                                                                                            Loop Until I7 = 7
                                                                                                            ' The deeper search moved LCol0; the word of the tile before Col7 ends on the cell before Col7.
                                                                                                            LCol0 = Col7 - Fact
                                                                                                            ' Example: Col7 3 with Fact 4 gives -1, which
                                                                                                            ' becomes 79.
                                                                                                            If LCol0 < 1 Then LCol0 += 80
                                                                                                        End If
                                                                                                    End If
                                                                                                    ' The sixth letter comes off only after every
                                                                                                    ' seventh letter has been tried beside it.
                                                                                                    RemoveWordHor(Row, Col6, L6)
                                                                                                End If
                                                                                                ' Restores the slot, so the next sixth letter and
                                                                                                ' later searches can use this tile again.
                                                                                                PlayerTiles(Player, I6).LETT = L6
                                                                                            Loop Until I6 = 7
                                                                                            ' The deeper search moved LCol0; the word of the tile before Col6 ends on the cell before Col6.
                                                                                            LCol0 = Col6 - Fact
                                                                                            ' Example: Col6 1 with Fact 1 gives 0, which becomes
                                                                                            ' 80.
                                                                                            If LCol0 < 1 Then LCol0 += 80
                                                                                        End If
                                                                                    End If
                                                                                    ' Takes the fifth letter off Col5 after the whole
                                                                                    ' search beneath it, keeping the put and take-off
                                                                                    ' calls in nested order.
                                                                                    RemoveWordHor(Row, Col5, L5)
                                                                                End If
                                                                                ' The fifth slot gets its letter back before I5
                                                                                ' moves on to the next slot.
                                                                                PlayerTiles(Player, I5).LETT = L5
                                                                            Loop Until I5 = 7
                                                                            ' The deeper search moved LCol0; the word of the tile before Col5 ends on the cell before Col5.
                                                                            LCol0 = Col5 - Fact
                                                                            ' With Fact 2 and Col5 1, the value -1 wraps to 79.
                                                                            If LCol0 < 1 Then LCol0 += 80
                                                                        End If
                                                                    End If
                                                                    ' The fourth letter comes off Col4 once its deeper
                                                                    ' levels have returned.
                                                                    RemoveWordHor(Row, Col4, L4)
                                                                End If
                                                                ' Restores the fourth slot's letter before the next
                                                                ' slot is tried.
                                                                PlayerTiles(Player, I4).LETT = L4
                                                            Loop Until I4 = 7
                                                            ' The deeper search moved LCol0; the word of the tile before Col4 ends on the cell before Col4.
                                                            LCol0 = Col4 - Fact
                                                            ' Wraps the restored end back into 1..80.
                                                            If LCol0 < 1 Then LCol0 += 80
                                                        End If
                                                    End If
                                                    ' The third letter comes off Col3, leaving only the
                                                    ' first two letters on the board.
                                                    RemoveWordHor(Row, Col3, L3)
                                                End If
                                                ' The third slot gets its letter back.
                                                PlayerTiles(Player, I3).LETT = L3
                                            Loop Until I3 = 7
                                            ' The deeper search moved LCol0; the word of the tile before Col3 ends on the cell before Col3.
                                            LCol0 = Col3 - Fact
                                            ' Example: with Fact 8 and Col3 5, the value -3
                                            ' becomes 77.
                                            If LCol0 < 1 Then LCol0 += 80
                                        End If
                                    End If
                                    ' The second letter comes off Col2 once everything after it
                                    ' has been tried.
                                    RemoveWordHor(Row, Col2, L2)
                                End If
                                ' Restores the second slot. No end reset is needed after this
                                ' loop, because the first level does not read LCol0 again.
                                PlayerTiles(Player, I2).LETT = L2
                            Loop Until I2 = 7
                        End If
                        ' The first letter comes off C, so the next slot or the next C starts from
                        ' the board as it was.
                        RemoveWordHor(Row, C, L1)
                    End If
                    ' Restores the first slot's letter. Once I1 reaches 7, the rack is as it was
                    ' for the next candidate C.
                    PlayerTiles(Player, I1).LETT = L1
                Loop Until I1 = 7
            Next
        Next

    End Sub

End Module
