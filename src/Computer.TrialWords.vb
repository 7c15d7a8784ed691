' Finds words in the sorted Wrds array that start with a given prefix and copies them into
' ShortList, and can then narrow ShortList the same way into ShorterList. It also writes letters
' onto Board, clears them again, and checks every word a placement forms against those lists and
' CheckList, counting rejections in NumBadWords. All these routines share module-level working
' variables (String1, String2, FirstI, LastI, CurrI, Ct, Col and others), so one call's values are
' overwritten by the next. MakeShorterList reads the ShortList and NShortList that MakeShortList
' leaves behind, and the BadWords routines use those two counts to choose which lists to consult.
Partial Module Computer

    ''' <summary>
    ''' Returns True when some entry of Wrds(0..MaxI) begins with Word1, and only then rebuilds
    ''' ShortList(1..NShortList) from the run of matching entries around the hit; on False,
    ''' ShortList and NShortList are left as they were.
    ''' </summary>
    Function MakeShortList(ByVal Word1 As String) As Boolean
        Dim Flag As Boolean = False

        String2 = Word1
        FirstI = 0
        LastI = MaxI
        ' Int floors the Double quotient, so with FirstI = 0 and LastI = 100 the first probe is
        ' index 50.
        CurrI = Int((LastI + FirstI) / 2)
        Ct = 0
DoWhile:
        PrevI = CurrI
        String1 = Wrds(CurrI)

        ' A word matches when its first String2.Length characters equal the prefix; the length
        ' test keeps Substring from throwing on a shorter word.
        If String1.Length >= String2.Length AndAlso
       String2 = String1.Substring(0, String2.Length) Then
            Flag = True
            GoTo Done
        End If

        String1 = Wrds(FirstI)

        If String1.Length >= String2.Length AndAlso
        String2 = String1.Substring(0, String2.Length) Then
            CurrI = FirstI
            Flag = True
            GoTo Done
        End If

        String1 = Wrds(LastI)

        If String1.Length >= String2.Length AndAlso
        String2 = String1.Substring(0, String2.Length) Then
            CurrI = LastI
            Flag = True
            GoTo Done
        End If

        String1 = Wrds(CurrI)
        If LastI = FirstI Then GoTo EndDo
        ' Halving relies on Wrds being in the same order as VB's string comparison. For example,
        ' with bounds 0 and 100 and a prefix above Wrds(50), FirstI becomes 50 and the next probe
        ' is Int(150 / 2) = 75.
        If String2 > String1 Then
            FirstI = CurrI
        Else
            LastI = CurrI
        End If
        CurrI = Int((LastI + FirstI) / 2)

        Ct = Ct + 1
        ' Once the bounds are adjacent the midpoint equals FirstI and neither bound moves again,
        ' so this counter is what ends the search after twenty passes.
        If Ct > 19 Then GoTo EndDo
        GoTo DoWhile
EndDo:

Done:
        ' A hit can fall anywhere inside the run of matching words, so the run is widened one step
        ' at a time in both directions. For example, a hit on CAT at 50 with CAB at 48, CAN at 49,
        ' CAVE at 51 and COB at 52 gives FirstI 48, LastI 51 and four entries.
        If Flag = True Then
            FirstI = CurrI
Top1:
            FirstI = FirstI - 1
            ' The downward scan stops at index 1 and keeps that index without testing it.
            If FirstI < 1 Then
                FirstI = 1
                GoTo GoOn1
            End If

            String1 = Wrds(FirstI)

            ' A word shorter than the prefix cannot match, so it ends the run and the index steps
            ' back onto the last match.
            If String1.Length < String2.Length Then
                FirstI = FirstI + 1
                GoTo GoOn1
            End If
            If String1.Substring(0, String2.Length) = String2 Then GoTo Top1

            FirstI = FirstI + 1
GoOn1:

            LastI = CurrI
Top2:
            LastI = LastI + 1
            ' The upward scan is clamped at MaxI, and that last entry is kept without being
            ' tested.
            If LastI > MaxI Then
                LastI = MaxI
                GoTo GoOn2
            End If

            String1 = Wrds(LastI)
            If String1.Length < String2.Length Then
                LastI = LastI - 1
                GoTo GoOn2
            End If
            If String1.Substring(0, String2.Length) = String2 Then
                GoTo Top2
            End If

            LastI = LastI - 1
GoOn2:
            ' ShortList is filled from index 1, and at most 10000 entries are copied even when the
            ' run is longer.
            NShortList = 0
            For NX = FirstI To LastI
                NShortList = NShortList + 1
                ShortList(NShortList) = Wrds(NX)
                If NShortList >= 10000 Then GoTo LoopDone
            Next
        End If
LoopDone:

        Return Flag
    End Function
    ''' <summary>
    ''' Works like MakeShortList, but searches ShortList(1..NShortList) instead of Wrds. It should
    ''' be given a longer prefix than the one that built ShortList, and on success it rebuilds
    ''' ShorterList(1..NShorterList).
    ''' </summary>
    Function MakeShorterList(ByVal Word1 As String) As Boolean
        Dim Flag As Boolean = False

        String2 = Word1
        FirstI = 1
        LastI = NShortList
        CurrI = Int((LastI + FirstI) / 2)
        Ct = 0
DoWhile:
        PrevI = CurrI

        String1 = ShortList(CurrI)
        If String1.Length >= String2.Length AndAlso
       String2 = String1.Substring(0, String2.Length) Then
            Flag = True
            GoTo Done
        End If

        ' Here the upper bound is tested before the lower one, which is the reverse of
        ' MakeShortList. Either order sets CurrI to a matching entry.
        String1 = ShortList(LastI)
        If String1.Length >= String2.Length AndAlso
        String2 = String1.Substring(0, String2.Length) Then
            CurrI = LastI
            Flag = True
            GoTo Done
        End If

        String1 = ShortList(FirstI)
        If String1.Length >= String2.Length AndAlso
        String2 = String1.Substring(0, String2.Length) Then
            CurrI = FirstI
            Flag = True
            GoTo Done
        End If

        String1 = ShortList(CurrI)
        If LastI = FirstI Then GoTo EndDo
        If String2 > String1 Then
            FirstI = CurrI
        Else
            LastI = CurrI
        End If
        CurrI = Int((LastI + FirstI) / 2)

        Ct = Ct + 1
        ' Twenty passes at most, as in MakeShortList: ShortList holds up to 10000 entries.
        If Ct > 19 Then GoTo EndDo
        GoTo DoWhile
EndDo:

Done:
        If Flag = True Then
            FirstI = CurrI
Top1:
            FirstI = FirstI - 1
            If FirstI < 1 Then
                FirstI = 1
                GoTo GoOn1
            End If

            String1 = ShortList(FirstI)
            If String1.Length < String2.Length Then
                FirstI = FirstI + 1
                GoTo GoOn1
            End If

            If String1.Substring(0, String2.Length) = String2 Then GoTo Top1

            FirstI = FirstI + 1
GoOn1:

            LastI = CurrI
Top2:
            LastI = LastI + 1
            ' The upward scan stops at the current NShortList, so it never reads stale entries
            ' beyond the filled part of ShortList.
            If LastI > NShortList Then
                LastI = NShortList
                GoTo GoOn2
            End If

            String1 = ShortList(LastI)
            If String1.Length < String2.Length Then
                LastI = LastI - 1
                GoTo GoOn2
            End If

            If String1.Substring(0, String2.Length) = String2 Then
                GoTo Top2
            End If

            LastI = LastI - 1
GoOn2:
            ' Copying is capped at 2000 entries.
            NShorterList = 0
            For NX = FirstI To LastI
                NShorterList = NShorterList + 1
                ShorterList(NShorterList) = ShortList(NX)
                If NShorterList >= 2000 Then GoTo LoopDone
            Next
        End If
LoopDone:

        Return Flag
    End Function

    ''' <summary>
    ''' Undoes PutWordVert by blanking each cell the word covers going down from (FRow, Col). Cells
    ''' marked USED keep their letter and points, so letters that were already on the board survive.
    ''' </summary>
    Sub RemoveWordVert(ByVal FRow As Integer, ByVal Col As Integer,
                       ByVal StringX As String)

        For IX = 0 To StringX.Length - 1
            ' A cleared cell gets a space rather than an empty string, and the cross-word scans in
            ' BadWordsHor treat a space as the end of a word.
            If Not Board(FRow + IX, Col).USED Then
                Board(FRow + IX, Col).LETT = " "
                Board(FRow + IX, Col).PTS = 0
            End If
        Next
    End Sub
    ''' <summary>
    ''' The horizontal counterpart of RemoveWordVert, going right from (FRow, Col). It does not
    ''' wrap, so the word must fit before the last column.
    ''' </summary>
    Sub RemoveWordHor(ByVal FRow As Integer, ByVal Col As Integer,
                   ByVal StringX As String)

        For IX = 0 To StringX.Length - 1
            If Not Board(FRow, Col + IX).USED Then
                Board(FRow, Col + IX).LETT = " "
                Board(FRow, Col + IX).PTS = 0
            End If
        Next
    End Sub
    ''' <summary>
    ''' Writes StringX down the column starting at (FRow, Col). A space in StringX skips its cell,
    ''' so an existing board letter can sit inside the word.
    ''' </summary>
    Sub PutWordVert(ByVal FRow As Integer, ByVal Col As Integer,
               ByVal StringX As String)

        For IX = 0 To StringX.Length - 1
            If StringX(IX) <> " " Then
                ' The first Pts set that contains the letter decides its points. A letter found in
                ' none of the sets still gets written, but the cell keeps its previous PTS.
                If Pts0.Contains(StringX(IX)) Then
                    Board(FRow + IX, Col).PTS = 0
                ElseIf Pts1.Contains(StringX(IX)) Then
                    Board(FRow + IX, Col).PTS = 1
                ElseIf Pts2.Contains(StringX(IX)) Then
                    Board(FRow + IX, Col).PTS = 2
                ElseIf Pts3.Contains(StringX(IX)) Then
                    Board(FRow + IX, Col).PTS = 3
                ElseIf Pts4.Contains(StringX(IX)) Then
                    Board(FRow + IX, Col).PTS = 4
                ElseIf Pts5.Contains(StringX(IX)) Then
                    Board(FRow + IX, Col).PTS = 5
                ElseIf Pts8.Contains(StringX(IX)) Then
                    Board(FRow + IX, Col).PTS = 8
                ElseIf Pts10.Contains(StringX(IX)) Then
                    Board(FRow + IX, Col).PTS = 10
                End If
                Board(FRow + IX, Col).LETT = StringX(IX)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Same as PutWordVert, but moves along the row from Col without wrapping.
    ''' </summary>
    Sub PutWordHor(ByVal FRow As Integer, ByVal Col As Integer,
               ByVal StringX As String)

        For IX = 0 To StringX.Length - 1
            If StringX(IX) <> " " Then
                If Pts0.Contains(StringX(IX)) Then
                    Board(FRow, Col + IX).PTS = 0
                ElseIf Pts1.Contains(StringX(IX)) Then
                    Board(FRow, Col + IX).PTS = 1
                ElseIf Pts2.Contains(StringX(IX)) Then
                    Board(FRow, Col + IX).PTS = 2
                ElseIf Pts3.Contains(StringX(IX)) Then
                    Board(FRow, Col + IX).PTS = 3
                ElseIf Pts4.Contains(StringX(IX)) Then
                    Board(FRow, Col + IX).PTS = 4
                ElseIf Pts5.Contains(StringX(IX)) Then
                    Board(FRow, Col + IX).PTS = 5
                ElseIf Pts8.Contains(StringX(IX)) Then
                    Board(FRow, Col + IX).PTS = 8
                ElseIf Pts10.Contains(StringX(IX)) Then
                    Board(FRow, Col + IX).PTS = 10
                End If
                Board(FRow, Col + IX).LETT = StringX(IX)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Checks the vertical word in rows FRow..LRow of Col, then every horizontal cross word that
    ''' passes through a non-USED cell of that column. It stops at the first word rejected, leaving
    ''' NumBadWords at 0 or 1.
    ''' </summary>
    Sub BadWordsVert(ByVal FRow As Integer, ByVal LRow As Integer,
                     ByVal Col As Integer)
        NumWords = 0
        NumBadWords = 0
        NumLets = 0
        ' Lets records the row and column of each cell that is not USED, in order from FRow.
        For IX = FRow To LRow
            If Not Board(IX, Col).USED Then
                NumLets = NumLets + 1
                Lets(NumLets, 1) = IX
                Lets(NumLets, 2) = Col
            End If
        Next

        AtCol = Lets(1, 2)
        F1Row = FRow
        L1Row = LRow

        ' A single-cell span forms no vertical word, so only the cross words are checked.
        If F1Row <> L1Row Then
            String1 = ""
            For IX = F1Row To L1Row
                String1 = String1 & Board(IX, AtCol).LETT
            Next
            ' A word must pass each list that is filled: ShorterList, then ShortList, then
            ' CheckList, which always runs when the earlier checks pass. The first check that
            ' rejects it counts one bad word and ends the sub.
            If NShorterList <> 0 AndAlso Not CheckShorterList(String1) Then
                NumBadWords = NumBadWords + 1
                Exit Sub
            ElseIf NShortList <> 0 AndAlso Not CheckShortList(String1) Then
                NumBadWords = NumBadWords + 1
                Exit Sub
            Else
                If Not CheckList(String1) Then
                    NumBadWords = NumBadWords + 1
                    Exit Sub
                End If
            End If
        End If

        For IY = FRow To LRow
            F1Col = AtCol - 1
            ' Columns wrap around, so column 0 becomes 80 and column 81 becomes 1.
            If F1Col < 1 Then F1Col = 80 + F1Col
            Last = AtCol
            ' The scan passes over USED cells, remembering the last one in Last, and over cells
            ' whose LETT is the empty string. It stops at the first cell that is neither, so the
            ' word's left end is the furthest USED cell reached, or AtCol if there is none.
            Do
                If Board(IY, F1Col).USED Then
                    Last = F1Col
                    F1Col = F1Col - 1
                    If F1Col < 1 Then F1Col = 80 + F1Col
                End If
                If Board(IY, F1Col).LETT = "" Then
                    F1Col = F1Col - 1
                    If F1Col < 1 Then F1Col = 80 + F1Col
                End If
            Loop Until Not Board(IY, F1Col).USED And
                Not Board(IY, F1Col).LETT = ""
            F1Col = Last
            L1Col = AtCol + 1
            If L1Col > 80 Then L1Col = L1Col - 80
            Last = AtCol
            Do
                If Board(IY, L1Col).USED Then
                    Last = L1Col
                    L1Col = L1Col + 1
                    If L1Col > 80 Then L1Col = L1Col - 80
                End If
                If Board(IY, L1Col).LETT = "" Then
                    L1Col = L1Col + 1
                    If L1Col > 80 Then L1Col = L1Col - 80
                End If
            Loop Until Not Board(IY, L1Col).USED And
                Not Board(IY, L1Col).LETT = ""
            L1Col = Last
            ' A cross word only counts when it has more than one cell and runs through a newly
            ' placed letter.
            If F1Col <> L1Col And
                Not Board(IY, AtCol).USED Then
                ' For a wrapped word, the end is shifted past 80. For example, F1Col 79 and L1Col
                ' 2 become JX 79 to 82, which reads columns 79, 80, 1 and 2.
                If F1Col > L1Col Then L1Col = L1Col + 80
                String1 = ""

                For JX = F1Col To L1Col
                    If JX > 80 Then
                        Col = JX - 80
                    Else
                        Col = JX
                    End If
                    String1 = String1 & Board(IY, Col).LETT
                Next
                If NShorterList <> 0 AndAlso Not CheckShorterList(String1) Then
                    NumBadWords = NumBadWords + 1
                    Exit Sub
                ElseIf NShortList <> 0 AndAlso Not CheckShortList(String1) Then
                    NumBadWords = NumBadWords + 1
                    Exit Sub
                Else
                    If Not CheckList(String1) Then
                        NumBadWords = NumBadWords + 1
                        Exit Sub
                    End If
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' The horizontal counterpart of BadWordsVert. Rows run from 1 to 11 without wrapping, while
    ''' columns wrap at 80. It also adds 50 to CurScore when the span holds exactly seven new
    ''' letters.
    ''' </summary>
    Sub BadWordsHor(ByVal FCol As Integer, ByVal LCol As Integer,
                    ByVal Row As Integer)
        NumWords = 0
        NumBadWords = 0
        NumLets = 0
        For IX = FCol To LCol Step Fact
            If Not Board(Row, IX).USED Then
                NumLets = NumLets + 1
                Lets(NumLets, 1) = Row
                Lets(NumLets, 2) = IX
            End If
        Next

        AtRow = Lets(1, 1)
        AtCol = Lets(1, 2)

        Ct = 0
        ' Counts cells that hold a real letter and are not USED, which means tiles placed on this
        ' move. When FCol is greater than LCol, this loop does not run.
        For IY = FCol To LCol
            If Board(Row, IY).LETT <> "" And
                 Board(Row, IY).LETT <> " " And
                Not Board(Row, IY).USED Then
                Ct = Ct + 1
            End If
        Next
        If Ct = 7 Then CurScore = CurScore + 50

        WordScore = 0
        F1Col = FCol
        L1Col = LCol
        ' Adding 80 to the end column lets one ascending loop read a word that wraps past column
        ' 80.
        If F1Col <> L1Col Then
            If F1Col > L1Col Then
                L11Col = L1Col + 80
                F11Col = F1Col
            Else
                L11Col = L1Col
                F11Col = F1Col
            End If
            String1 = ""

            For JX = F11Col To L11Col
                Col = JX
                If Col > 80 Then Col = Col - 80
                String1 = String1 & Board(Row, Col).LETT
            Next
            If NShorterList <> 0 AndAlso Not CheckShorterList(String1) Then
                NumBadWords = NumBadWords + 1
                Exit Sub
            ElseIf NShortList <> 0 AndAlso Not CheckShortList(String1) Then
                NumBadWords = NumBadWords + 1
                Exit Sub
            Else
                If Not CheckList(String1) Then
                    NumBadWords = NumBadWords + 1
                    Exit Sub
                End If
            End If
        End If

        F11Col = FCol
        L11Col = LCol
        If L11Col < F11Col Then L11Col = L11Col + 80
        ' For each column of the word, the vertical extent through Row is found and checked as a
        ' cross word.
        For JX = F11Col To L11Col
            Col = JX
            If Col > 80 Then Col = Col - 80

            ' Row 1 has nothing above it, so the word starts at Row.
            F1Row = Row - 1
            If F1Row < 1 Then
                F1Row = Row
            Else
                Last = Row
' The scan climbs while cells are USED, recording the highest in Last, and stops at a blank ("" or
' " ") or at the top edge. The cross word then begins at Last.
Top1:
                If Board(F1Row, Col).USED Then
                    Last = F1Row
                    F1Row = F1Row - 1
                    If F1Row < 1 Then
                        F1Row = Last
                        GoTo Done1
                    End If
                End If
                If Board(F1Row, Col).LETT = "" Or
                   Board(F1Row, Col).LETT = " " Then
                Else
                    GoTo Top1
                End If
                F1Row = Last
            End If
Done1:
            ' Same as the upward scan, but going down toward row 11, the bottom edge.
            L1Row = Row + 1
            If L1Row > 11 Then
                L1Row = Row
            Else
                Last = Row
Top2:
                If Board(L1Row, Col).USED Then
                    Last = L1Row
                    L1Row = L1Row + 1
                    If L1Row > 11 Then
                        L1Row = Last
                        GoTo Done2
                    End If
                End If
                If Board(L1Row, Col).LETT = "" Or
                   Board(L1Row, Col).LETT = " " Then
                Else
                    GoTo Top2
                End If
                L1Row = Last
            End If
Done2:
            WordScore = 0
            ' A cross word is checked only when it spans more than one row and the cell in Row is
            ' a new, non-empty letter, so pre-existing columns are not checked again.
            If F1Row <> L1Row And
               Not Board(Row, Col).USED And
                   Not Board(Row, Col).LETT = "" Then
                String1 = ""
                For IX = F1Row To L1Row
                    String1 = String1 & Board(IX, Col).LETT
                Next
                If NShorterList <> 0 AndAlso Not CheckShorterList(String1) Then
                    NumBadWords = NumBadWords + 1
                    Exit Sub
                ElseIf NShortList <> 0 AndAlso Not CheckShortList(String1) Then
                    NumBadWords = NumBadWords + 1
                    Exit Sub
                Else
                    If Not CheckList(String1) Then
                        NumBadWords = NumBadWords + 1
                        Exit Sub
                    End If
                End If
            End If
        Next
    End Sub
    ''' <summary>
    ''' Scores a vertical placement by passing its start cell, end cell and "V" to CalcScore2.
    ''' </summary>
    Sub ScoreVert(ByVal FRow As Integer, ByVal LRow As Integer,
                  ByVal Col As Integer)
        CalcScore2(FRow, Col, LRow, Col, "V")
    End Sub
    ''' <summary>
    ''' The same call for a horizontal placement, with the row fixed and "H".
    ''' </summary>
    Sub ScoreHor(ByVal FCol As Integer, ByVal LCol As Integer,
                 ByVal Row As Integer)
        CalcScore2(Row, FCol, Row, LCol, "H")
    End Sub

End Module
