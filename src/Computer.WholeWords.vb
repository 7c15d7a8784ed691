' Finds candidate word placements for the computer on a board of 11 rows by 80 columns whose
' columns wrap around, where each row is walked in steps of Factor(row), or a fixed per-row step
' in the older routine. CheckWholeWordsHorVer tries start cells, lengths 1 to 7 and both
' directions, and uses CheckTouches and CheckFitsWhole to reject placements. It then tentatively
' plays each listed word through Main, scores it, checks the words it forms and appends the
' survivors to Plays. CheckWholeWordsHorOld does the same for horizontal words by writing letters
' straight into Board, scoring with Main.CalcScore and validating with CheckWordsFast, a binary
' search over the sorted Wrds list, before blanking the cells again. AddWord and AddWordVert fill
' the per-length word lists these searches read.
Partial Module Computer

    ''' <summary>
    ''' Looks up each formed word words(1..NumWords) in Wrds(0..MaxI) by binary search, so Wrds must
    ''' be sorted in the same order that VB's &gt; comparison uses. NumBadWords is reset here and
    ''' the sub exits on the first unknown word, so it ends as 0 or 1.
    ''' </summary>
    Sub CheckWordsFast()
        NumBadWords = 0
        For I5 As Integer = 1 To NumWords
            String2 = words(I5)
            ' Int of the halved sum rounds down, so FirstI 4 and LastI 9 give CurrI 6.
            FirstI = 0 : LastI = MaxI : CurrI = Int((LastI + FirstI) / 2)
            Ct = 0
Lp1:
            PrevI = CurrI
            Select Case String2
                ' A hit on the midpoint or on either bound ends the search for this word and moves
                ' on to the next one.
                Case Wrds(CurrI)
                    'No Bad Words, do not do anything
                Case Wrds(FirstI)
                    'No Bad Words, do not do anything
                Case Wrds(LastI)
                    'No Bad Words, do not do anything
                Case Else
                    String1 = Wrds(CurrI)
                    ' This is reached only when nothing matched, so a range collapsed to one entry
                    ' means the word is absent.
                    If LastI = FirstI Then
                        NumBadWords += 1
                        Exit Sub
                    End If
                    ' The bounds move to CurrI itself rather than past it. With adjacent bounds
                    ' such as 4 and 5, CurrI stays 4, and a word lying between those two entries
                    ' repeats the same step; the Ct limit below is what ends that case.
                    If String2 > String1 Then FirstI = CurrI Else LastI = CurrI
                    CurrI = Int((LastI + FirstI) / 2)
                    Ct += 1
                    ' Twenty narrowing steps without a hit count as a miss.
                    If Ct > 19 Then
                        NumBadWords += 1
                        Exit Sub
                    End If
                    GoTo Lp1
            End Select
        Next I5
    End Sub

    ''' <summary>
    ''' Reports whether a placement of Length cells from Row0, Col0 in direction "H" or "V" lies
    ''' next to a used cell; the word's own cells are not tested here. Columns wrap within 1..80,
    ''' and horizontal neighbours are Factor(Row0) columns apart.
    ''' </summary>
    Function CheckTouches(ByVal Row0 As Integer, ByVal Col0 As Integer, ByVal Length As Integer, ByVal Dir As String) As Boolean
        Const NumRows As Integer = 11, NumCols As Integer = 80
        Dim CurrCol As Integer
        CheckTouches = False

        ' On the first turn the only test is that a vertical span fits in rows 1 to 11, and Dir is
        ' ignored: Row0 5 with Length 7 reaches row 11 and passes, while Row0 6 does not.
        If Turn = 1 Then
            If (Row0 + Length - 1) > NumRows Then
                CheckTouches = False
            Else
                CheckTouches = True
            End If
            Exit Function
        End If

        If Dir = "H" Then
            ' Cell just before the start: with Factor 16 and Col0 1 this is -15, which folds to
            ' 65.
            FCol = Col0 - 1 * Factor(Row0) : If FCol < 1 Then FCol += NumCols
            If Board(Row0, FCol).USED Then CheckTouches = True : GoTo 100
            ' Cell just past the end, Length steps on; the loop folds any overflow back into
            ' 1..80.
            LCol = Col0 + Length * Factor(Row0) : Do While LCol > NumCols : LCol -= NumCols : Loop
            If Board(Row0, LCol).USED Then CheckTouches = True : GoTo 100
            FCol = Col0 : LCol = Col0 + (Length - 1) * Factor(Row0)
            Do While LCol > NumCols : LCol -= NumCols : Loop
            ' A word across the seam ends at a lower column, so the loop runs on past 80 and
            ' AtCol folds each column back into 1..80.
            If LCol < FCol Then LCol += NumCols
            ' Tests the rows directly above and below each letter at the same column index. Rows 1
            ' and 11 have no neighbour on their outer side, so that test is skipped for them.
            For CurrCol = FCol To LCol Step Factor(Row0)
                AtCol = CurrCol : If AtCol > NumCols Then AtCol -= NumCols
                If Row0 <> 1 Then
                    If Board(Row0 - 1, AtCol).USED Then CheckTouches = True : GoTo 100
                End If
                If Row0 <> NumRows Then
                    If Board(Row0 + 1, AtCol).USED Then CheckTouches = True : GoTo 100
                End If
            Next
        End If

        ' Vertical words keep Col0 on every row. The cells directly above the top letter and below
        ' the bottom letter are tested first.
        If Dir = "V" Then
            If Row0 <> 1 Then
                If Board(Row0 - 1, Col0).USED Then CheckTouches = True : GoTo 100
            End If
            If (Row0 + Length) <= NumRows Then
                If Board(Row0 + Length, Col0).USED = True Then CheckTouches = True : GoTo 100
            End If
            ' A column running past row 11 is refused, but only after the end checks above, which
            ' may already have returned True.
            If (Row0 + Length - 1) > NumRows Then CheckTouches = False : Exit Function
            For CurrRow As Integer = Row0 To (Row0 + Length - 1)
                ' Side neighbours of each letter are one Factor step left and right on that
                ' letter's own row, wrapped into 1..80; the first used one ends the scan.
                CurrCol = Col0 + Factor(CurrRow) : Do While CurrCol > NumCols : CurrCol = CurrCol - NumCols : Loop
                If Board(CurrRow, CurrCol).USED Then CheckTouches = True : Exit For
                CurrCol = Col0 - Factor(CurrRow) : Do While CurrCol < 1 : CurrCol = CurrCol + NumCols : Loop
                If Board(CurrRow, CurrCol).USED Then CheckTouches = True : Exit For
            Next
        End If

100:
        ' Label 100 is the common exit for every early True.
        Exit Function
    End Function

    ''' <summary>
    ''' Builds the candidate play list from the whole-word lists in WordsW. Each row, start column,
    ''' length and direction that touches existing tiles and passes CheckFitsWhole gets every listed
    ''' word of that length tried in turn. A word that scores above zero with no bad words is
    ''' appended to Plays.
    ''' </summary>
    Sub CheckWholeWordsHorVer()
        Dim NumWrds(7) As Integer
        Dim Wrd As String, Dir As String, CurrCol As Integer
        Dim MaxCols As Integer
        ' Takes back any tentative tiles so the scan starts from the committed board.
        Main.TakeBack(False, False)
        ' On the first turn only column 1 is visited. Because CheckTouches then accepts any
        ' vertical span that fits, every first-turn play is vertical from column 1.
        MaxCols = 80 : If Turn = 1 Then MaxCols = 1
        For CurrRow As Integer = 1 To 11
            For CurrCol = 1 To MaxCols Step Factor(CurrRow)
                For Length As Integer = 1 To 7
                    Dir = "V"
                    If CheckTouches(CurrRow, CurrCol, Length, Dir) Then
                        If CheckFitsWhole(CurrRow, CurrCol, Length, Dir) Then
                            ' NWords1 to NWords7 give how many entries of that WordsW row are
                            ' filled; copying the count into NumWrds bounds the word loop.
                            Select Case Length
                                Case 1 : NumWrds(Length) = NWords1
                                Case 2 : NumWrds(Length) = NWords2
                                Case 3 : NumWrds(Length) = NWords3
                                Case 4 : NumWrds(Length) = NWords4
                                Case 5 : NumWrds(Length) = NWords5
                                Case 6 : NumWrds(Length) = NWords6
                                Case 7 : NumWrds(Length) = NWords7
                            End Select
                            For CurrWrd As Integer = 1 To NumWrds(Length)
                                Wrd = WordsW(Length, CurrWrd)

                                Main.TakeBack(False, False)
                                NumLets = 0
                                ' Vertical letters stay in CurrCol on consecutive rows, and Lets
                                ' records them in placement order with NumLets as the count.
                                For I As Integer = 0 To (Length - 1)
                                    NumLets += 1 : Lets(NumLets, 1) = CurrRow + I : Lets(NumLets, 2) = CurrCol
                                Next I
                                Main.PlayWord1(CurrRow, CurrCol, Wrd, Dir, False, False, False)
                                Main.CalcScore() : Main.CheckWords()
                                If CurScore > 0 And NumBadWords = 0 Then
                                    PlayNum += 1 : Plays(PlayNum).ROW = CurrRow : Plays(PlayNum).COL = CurrCol : Plays(PlayNum).WRD = Wrd : Plays(PlayNum).SCR = CurScore : Plays(PlayNum).DIR = Dir
                                End If
                                ' Taking the word back after every try leaves the board unchanged
                                ' for the next word.
                                Main.TakeBack(False, False)
                            Next
                        End If
                    End If
                    ' Horizontal placements are tried only after the first turn.
                    If Turn <> 1 Then
                        Dir = "H"
                        If CheckTouches(CurrRow, CurrCol, Length, Dir) Then
                            If CheckFitsWhole(CurrRow, CurrCol, Length, Dir) Then
                                Select Case Length
                                    Case 1 : NumWrds(Length) = NWords1
                                    Case 2 : NumWrds(Length) = NWords2
                                    Case 3 : NumWrds(Length) = NWords3
                                    Case 4 : NumWrds(Length) = NWords4
                                    Case 5 : NumWrds(Length) = NWords5
                                    Case 6 : NumWrds(Length) = NWords6
                                    Case 7 : NumWrds(Length) = NWords7
                                End Select
                                For CurrWrd As Integer = 1 To NumWrds(Length)
                                    Wrd = WordsW(Length, CurrWrd)

                                    Main.TakeBack(False, False)
                                    NumLets = 0
                                    ' Along the ring, one cell step further per letter, wrapping past 80.
                                    For I As Integer = 0 To (Length - 1)
                                        NumLets += 1 : Lets(NumLets, 1) = CurrRow : Lets(NumLets, 2) = CurrCol + I * Factor(CurrRow)
                                        ' With Factor 2 and CurrCol 79, letter 1 lands on column
                                        ' 81 and is folded to 1.
                                        If Lets(NumLets, 2) > 80 Then Lets(NumLets, 2) -= 80
                                    Next I
                                    Main.PlayWord1(CurrRow, CurrCol, Wrd, Dir, False, False, False)
                                    Main.CalcScore() : Main.CheckWords()
                                    If CurScore > 0 And NumBadWords = 0 Then
                                        PlayNum += 1 : Plays(PlayNum).ROW = CurrRow : Plays(PlayNum).COL = CurrCol : Plays(PlayNum).WRD = Wrd : Plays(PlayNum).SCR = CurScore : Plays(PlayNum).DIR = Dir
                                    End If
                                    Main.TakeBack(False, False)
                                Next
                            End If
                        End If
                    End If
                Next Length
            Next CurrCol
        Next CurrRow
        Exit Sub
    End Sub

    ''' <summary>
    ''' Older horizontal-only search that works directly on Board. For lengths 2 to 7 and every row,
    ''' it lays each word from WordsW over start cells stepped by a fixed per-row increment, then
    ''' scores it and validates the formed words with CheckWordsFast. Good words are recorded in
    ''' Plays, and the cells are blanked again afterwards.
    ''' </summary>
    Sub CheckWholeWordsHorOld()
        Dim Incr As Integer
        Dim Col1 As Integer
        Dim I3 As Integer
        Dim I4 As Integer

        ' Leng is raised before it is used, so lengths run from 2 to 7 and the loop stops after 7.
        Leng = 1
        Do
            Leng += 1
            For CurrRow As Integer = 1 To 11
                Select Case CurrRow
                    ' Column step per row: row 1 has 5 cells, row 2 has ten, rows 3 to 5 have
                    ' twenty, rows 6 to 10 have forty and row 11 has eighty.
                    Case 1 : Incr = 16
                    Case 2 : Incr = 8
                    Case 3 : Incr = 4
                    Case 4 : Incr = 4
                    Case 5 : Incr = 4
                    Case 6 : Incr = 2
                    Case 7 : Incr = 2
                    Case 8 : Incr = 2
                    Case 9 : Incr = 2
                    Case 10 : Incr = 2
                    Case 11 : Incr = 1
                End Select
                For Col As Integer = 1 To 80 Step Incr
                    ' Only start cells whose LETT is not empty are tried.
                    If Board(CurrRow, Col).LETT <> "" Then
                        LetIn = True
                        ' LetIn marks a start to skip. On row 1, a length over 4 leaves it True,
                        ' so that length is never tried there; otherwise the start is skipped only
                        ' when any of its Leng cells is already used. For example, row 1, Col 65,
                        ' Leng 3 spans 65, 81 and 97, which fold to 65, 1 and 17.
                        If CurrRow > 1 Or Leng <= 4 Then
                            LetIn = False
                            I1 = Col
                            I2 = Col + (Leng - 1) * Incr
                            For I3 = I1 To I2 Step Incr
                                Col1 = I3 : Do While Col1 > 80 : Col1 -= 80 : Loop
                                If Board(CurrRow, Col1).USED = True Then LetIn = True
                            Next
                        End If
                        If LetIn = False Then
                            ' Reads up to 200 words of this length, stopping at the first empty
                            ' entry.
                            For I3 = 1 To 200
                                String101 = WordsW(Leng, I3)
                                If String101 = "" Then Exit For
                                NumLets = 0
                                For I4 = 0 To (Leng - 1)
                                    String2 = String101.Substring(I4, 1)
                                    Col1 = Col + Incr * I4
                                    Do While Col1 > 80 : Col1 -= 80 : Loop
                                    Board(CurrRow, Col1).LETT = String2
                                    ' The point value comes from the first Pts table that holds
                                    ' the letter; a letter found in none of them keeps the
                                    ' previous J6.
                                    If Pts0.Contains(String2) Then
                                        J6 = 0
                                    ElseIf Pts1.Contains(String2) Then
                                        J6 = 1
                                    ElseIf Pts2.Contains(String2) Then
                                        J6 = 2
                                    ElseIf Pts3.Contains(String2) Then
                                        J6 = 3
                                    ElseIf Pts4.Contains(String2) Then
                                        J6 = 4
                                    ElseIf Pts5.Contains(String2) Then
                                        J6 = 5
                                    ElseIf Pts8.Contains(String2) Then
                                        J6 = 8
                                    ElseIf Pts10.Contains(String2) Then
                                        J6 = 10
                                    End If
                                    Board(CurrRow, Col1).PTS = J6
                                    NumLets += 1
                                    Lets(NumLets, 1) = CurrRow : Lets(NumLets, 2) = Col1
                                Next I4

                                ' CurScore is zeroed before scoring, and a result of zero skips
                                ' the word check entirely.
                                CurScore = 0 : Main.CalcScore()
                                If CurScore <> 0 Then

                                    Score = CurScore
                                    ' Only a zero count from CheckWordsFast lets the play through.
                                    CheckWordsFast()
                                    If NumBadWords = 0 Then
                                        String3 = ""
                                        For I4 = 1 To NumWords
                                            String3 = String3 & words(I4) & vbCrLf
                                        Next I4
                                        ' Plays records the unfolded start column Col, with
                                        ' direction H.
                                        PlayNum += 1
                                        Plays(PlayNum).ROW = CurrRow
                                        Plays(PlayNum).COL = Col
                                        Plays(PlayNum).WRD = String101
                                        Plays(PlayNum).SCR = Score
                                        Plays(PlayNum).DIR = "H"
                                    End If
                                End If

                                ' Each cell written above is reset to a blank LETT and zero
                                ' points, whether or not the word was kept.
                                For I4 = 0 To (Leng - 1)
                                    Col1 = Col + Incr * I4
                                    Do While Col1 > 80 : Col1 -= 80 : Loop
                                    Board(CurrRow, Col1).LETT = " "
                                    Board(CurrRow, Col1).PTS = 0
                                Next I4
                            Next I3
                        End If
                    End If
                Next Col
            Next CurrRow
        Loop Until Leng = 7
        Exit Sub
    End Sub

    ''' <summary>
    ''' Appends a word with its position and score to the WordsVert row for its length and bumps
    ''' that length's counter. Lengths outside 1 to 7 are dropped, and duplicates are not checked.
    ''' </summary>
    Sub AddWordVert(ByVal Row As Integer, ByVal Col As Integer, ByVal StringX As String, ByVal Score As Integer)
        Select Case StringX.Length
            Case 1
                NWords1Vert += 1
                WordsVert(1, NWords1Vert).WRD = StringX
                WordsVert(1, NWords1Vert).ROW = Row
                WordsVert(1, NWords1Vert).COL = Col
                WordsVert(1, NWords1Vert).SCR = Score
            Case 2
                NWords2Vert += 1
                WordsVert(2, NWords2Vert).WRD = StringX
                WordsVert(2, NWords2Vert).ROW = Row
                WordsVert(2, NWords2Vert).COL = Col
                WordsVert(2, NWords2Vert).SCR = Score
            Case 3
                NWords3Vert += 1
                WordsVert(3, NWords3Vert).WRD = StringX
                WordsVert(3, NWords3Vert).ROW = Row
                WordsVert(3, NWords3Vert).COL = Col
                WordsVert(3, NWords3Vert).SCR = Score
            Case 4
                NWords4Vert += 1
                WordsVert(4, NWords4Vert).WRD = StringX
                WordsVert(4, NWords4Vert).ROW = Row
                WordsVert(4, NWords4Vert).COL = Col
                WordsVert(4, NWords4Vert).SCR = Score
            Case 5
                NWords5Vert += 1
                WordsVert(5, NWords5Vert).WRD = StringX
                WordsVert(5, NWords5Vert).ROW = Row
                WordsVert(5, NWords5Vert).COL = Col
                WordsVert(5, NWords5Vert).SCR = Score
            Case 6
                NWords6Vert += 1
                WordsVert(6, NWords6Vert).WRD = StringX
                WordsVert(6, NWords6Vert).ROW = Row
                WordsVert(6, NWords6Vert).COL = Col
                WordsVert(6, NWords6Vert).SCR = Score
            Case 7
                NWords7Vert += 1
                WordsVert(7, NWords7Vert).WRD = StringX
                WordsVert(7, NWords7Vert).ROW = Row
                WordsVert(7, NWords7Vert).COL = Col
                WordsVert(7, NWords7Vert).SCR = Score
        End Select
        Exit Sub
    End Sub

    ''' <summary>
    ''' Adds a word to the WordsW row for its length only if that row does not already hold it,
    ''' scanning the whole filled part linearly; lengths other than 2 to 7 are ignored. LetIn is a
    ''' shared flag reused here as the found marker, so its earlier value is overwritten.
    ''' </summary>
    Sub AddWord(ByVal StringX As String)
        Select Case StringX.Length
            Case 2
                LetIn = False
                For I As Integer = 1 To NWords2
                    If StringX = WordsW(2, I) Then LetIn = True
                Next I
                If LetIn = False Then NWords2 += 1 : WordsW(2, NWords2) = StringX
            Case 3
                LetIn = False
                For I As Integer = 1 To NWords3
                    If StringX = WordsW(3, I) Then LetIn = True
                Next I
                If LetIn = False Then NWords3 += 1 : WordsW(3, NWords3) = StringX
            Case 4
                LetIn = False
                For I As Integer = 1 To NWords4
                    If StringX = WordsW(4, I) Then LetIn = True
                Next I
                If LetIn = False Then NWords4 += 1 : WordsW(4, NWords4) = StringX
            Case 5
                LetIn = False
                For I As Integer = 1 To NWords5
                    If StringX = WordsW(5, I) Then LetIn = True
                Next I
                If LetIn = False Then NWords5 += 1 : WordsW(5, NWords5) = StringX
            Case 6
                LetIn = False
                For I As Integer = 1 To NWords6
                    If StringX = WordsW(6, I) Then LetIn = True
                Next I
                If LetIn = False Then NWords6 += 1 : WordsW(6, NWords6) = StringX
            Case 7
                LetIn = False
                For I As Integer = 1 To NWords7
                    If StringX = WordsW(7, I) Then LetIn = True
                Next I
                If LetIn = False Then NWords7 += 1 : WordsW(7, NWords7) = StringX
        End Select
        Exit Sub
    End Sub

End Module
