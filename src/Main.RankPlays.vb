' RankPlays scores every candidate play, sorts the candidates by score and ranks them so the
' best-ranked play comes first in Plays2. Each play is placed on the shared Board with TakeBack
' and PlayWord0 or PlayWord, measured, then taken back, so the board is back to its prior state
' between plays. The raw scores in Plays are sorted in descending order and copied into Plays2,
' dropping adjacent identical entries. For English, unless the current player is 2 on levels 1 to
' 3, each Plays2 rank is the score minus a deduction. The deduction weighs nearby TW squares and
' the letters played and left on the rack, and the list is then re-sorted and shifted so no rank
' is at or below zero. Many working values, such as Row1, Col1, String1, Lets, PutLets and the
' racks, are fields shared with other members of Main.
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    Public Sub RankPlays() 'rank all plays
        Dim I, K, L, M, N, O, O2, P, R, NumUsed As Integer

        ' Scoring pass: each play is put on the board, its loose letter positions are gathered
        ' into Lets, and CurScore is read back into SCR.
        For R = 1 To PlayNum
            ' Clearing first means a play left on the board by an earlier step cannot add to this
            ' play's letters.
            TakeBack(False, False)          'take back anything still played
            PlayWord0(R, False, False, False)      'play the word
            If Plays(R).DIR = "H" Then
                Row1 = Plays(R).ROW
                Col1 = Plays(R).COL

                NumLets = 0
                ' Columns wrap at 80, and the step depends on the row: with Col1 = 75 and M = 8,
                ' Col2 is 83, which becomes 3. Offsets reach at most 64, so a single subtraction
                ' of 80 always lands back in 1 to 80.
                For M = 0 To 64 Step Factor(Row1)
                    Col2 = Col1 + M
                    If Col2 > 80 Then Col2 = Col2 - 80
                    ' Only squares that hold a letter, neither blank nor empty, with USED false
                    ' are recorded.
                    If Not Board(Row1, Col2).LETT = " " And Not Board(Row1, Col2).LETT = "" And Not Board(Row1, Col2).USED Then
                        NumLets = NumLets + 1
                        Lets(NumLets, 1) = Row1
                        Lets(NumLets, 2) = Col2
                    End If
                Next M

            End If

            If Plays(R).DIR = "V" Then
                Row1 = Plays(R).ROW
                Col1 = Plays(R).COL
                NumLets = 0
                ' A vertical play scans its column from the play's row down to row 11, the last
                ' row.
                For M = Row1 To 11
                    If Not Board(M, Col1).LETT = " " And Not Board(M, Col1).LETT = "" And Not Board(M, Col1).USED Then
                        NumLets = NumLets + 1
                        Lets(NumLets, 1) = M
                        Lets(NumLets, 2) = Col1
                    End If
                Next M
            End If

            ' CurScore is reset before CalcScore and read straight after it, so SCR holds only
            ' this play's score.
            CurScore = 0
            CalcScore()
            Plays(R).SCR = CurScore
            TakeBack(False, False)          'take back anything still played
        Next R

        For N = PlayNum - 1 To 1 Step -1
            For O = 1 To N
                ' The strict less-than only swaps when the lower entry scores more, so plays with
                ' equal scores keep their original relative order.
                If Plays(O).SCR < Plays(O + 1).SCR Then
                    Play1 = Plays(O)
                    Plays(O) = Plays(O + 1)
                    Plays(O + 1) = Play1
                End If
            Next O
        Next N

        PlayNum2 = 0

        'create second list of plays
        For O2 = 1 To PlayNum - 1
            ' An entry is kept only when it differs from the next one in score, direction, row,
            ' column or word. For a run of identical adjacent entries, only the last entry
            ' survives.
            If Plays(O2).SCR <> Plays(O2 + 1).SCR Or Plays(O2).DIR <> Plays(O2 + 1).DIR Or Plays(O2).ROW <> Plays(O2 + 1).ROW Or
                    Plays(O2).COL <> Plays(O2 + 1).COL Or Plays(O2).WRD <> Plays(O2 + 1).WRD Then
                PlayNum2 = PlayNum2 + 1
                Plays2(PlayNum2) = Plays(O2)
            End If
        Next O2
        PlayNum2 = PlayNum2 + 1
        ' The final Plays entry has no successor to compare with, so it is always appended.
        Plays2(PlayNum2) = Plays(PlayNum)  'final play enntry

        'rank second list of plays
        String1 = ""
        ' Rack1 keeps an untouched copy of the current player's seven tiles, since each play's
        ' deductions work on a fresh copy, Rack2.
        For P = 1 To 7
            Rack1(Player, P).LETT = PlayerTiles(Player, P).LETT
            Rack1(Player, P).PTS = PlayerTiles(Player, P).PTS
            String1 = String1 & PlayerTiles(Player, P).LETT
        Next P

        ' RANK starts equal to SCR, so the early exits below leave Plays2 ordered by raw score.
        For R = 1 To PlayNum2
            Plays2(R).RANK = Plays2(R).SCR
        Next R

        If Language <> "English" Then Exit Sub
        If Level >= 1 And Level <= 3 And Player = 2 Then Exit Sub 'if computer and easy level, don't adjust ranks

        NumUsed = 0 'determine num tiles used
        ' Counts every non-blank entry in TilesUsed; the total selects the tile-point rule at the
        ' end.
        For I = 0 To TilesUsed.Length - 1
            If Not TilesUsed(I) = " " Then NumUsed = NumUsed + 1
        Next I

        For R = 1 To PlayNum2                       'determine word deduction
            Deduct = 0
            Plays2(R).RANK = Plays2(R).SCR      'rank will be actual score less deduction for letters played

            For P = 1 To 7
                ' Rack2 is refilled from Rack1 for every play because the letter removal below
                ' blanks slots.
                Rack2(Player, P).LETT = Rack1(Player, P).LETT
                Rack2(Player, P).PTS = Rack1(Player, P).PTS
            Next P

            TakeBack(False, False)          'take back anything still played

            PlayWord(R, False, False, False)      'play the word

            'first create list of existing board letters used in this word
            If Plays2(R).DIR = "H" Then
                String1 = ""
                NumPutLets = 0
                Row1 = Plays2(R).ROW
                ' The whole row is scanned from column 1, not only the play's span, so String1 and
                ' PutLets hold every letter in the row whose USED flag is false.
                For M = 1 To 80 Step Factor(Row1)
                    If Not Board(Row1, M).LETT = "" And Not Board(Row1, M).LETT = " " _
                            And Not Board(Row1, M).USED Then
                        String1 = String1 & Board(Row1, M).LETT
                        NumPutLets = NumPutLets + 1
                        PutLets(NumPutLets, 1) = Row1
                        PutLets(NumPutLets, 2) = M
                    End If
                Next M
            End If

            If Plays2(R).DIR = "V" Then
                String1 = ""
                NumPutLets = 0
                Col1 = Plays2(R).COL
                ' Vertical plays scan all 11 rows of the play's column in the same way.
                For N = 1 To 11
                    If Not Board(N, Col1).LETT = "" And Not Board(N, Col1).LETT = " " _
                            And Not Board(N, Col1).USED Then
                        String1 = String1 & Board(N, Col1).LETT
                        NumPutLets = NumPutLets + 1
                        PutLets(NumPutLets, 1) = N
                        PutLets(NumPutLets, 2) = Col1
                    End If
                Next N
            End If

            TakeBack(False, False)          'take back anything still played

            ' Each placed letter blanks only the first rack slot that matches it, points too, so
            ' the deductions below count only the tiles left. A placed letter with no match in the
            ' rack leaves the rack unchanged.
            For M = 0 To String1.Length - 1    'remove from rack played  letters
                For P = 1 To 7
                    If Rack2(Player, P).LETT = String1.Substring(M, 1) Then
                        Rack2(Player, P).LETT = " "
                        Rack2(Player, P).PTS = 0
                        Exit For
                    End If
                Next P
            Next M

            'word builds off TW
            If Plays2(R).DIR = "H" Then
                ' Triple is reset per play and set once any TW square is found; a jump to 250 or
                ' 300 then ends the search.
                Triple = False
                For M = 1 To NumPutLets
                    Row1 = PutLets(M, 1)
                    ' Letters in rows 1 to 8 skip the row-above and row-below scans and go
                    ' straight to the column scan at 100.
                    If Row1 < 9 Then GoTo 100
                    Row2 = Row1 + 1         'check for tw's after word
                    ' Row 11 has no row below it, so only the row above is checked.
                    If Row2 > 11 Then GoTo 200
                    FCol = PutLets(M, 2)
                    LCol = FCol
                    Col2 = PutLets(M, 2)
                    FCol = Col2
                    If FCol < 1 Then FCol = FCol + 80
                    ' Rightward scan up to four steps: with Col2 = 78 and a factor of 2, LCol is
                    ' 86, which wraps to 6. Because 78 is greater than 6, LCol goes back to 86,
                    ' and K visits 78, 80, 82, 84 and 86, read as columns 78, 80, 2, 4 and 6.
                    LCol = Col2 + 4 * Factor(Row2)
                    If LCol > 80 Then LCol = LCol - 80
                    If FCol > LCol Then LCol = LCol + 80
                    For K = FCol To LCol Step Factor(Row2)
                        AtCol = K
                        If AtCol > 80 Then AtCol = AtCol - 80
                        If AtCol < 1 Then AtCol = AtCol + 80
                        ' A square holding a letter ends the scan in this direction, so a TW
                        ' square behind a letter is not counted.
                        If Not Board(Row2, AtCol).LETT = " " And Not Board(Row2, AtCol).LETT = "" Then Exit For
                        If Board(Row2, AtCol).VAL = "TW" Then
                            Triple = True
                            GoTo 250
                        End If
                    Next K

                    ' Leftward scan: with Col2 = 3 and a factor of 2, FCol is -5, which becomes
                    ' 75. LCol is then raised to 83, and K runs 83 down to 75, read as columns 3,
                    ' 1, 79, 77 and 75.
                    FCol = Col2 - 4 * Factor(Row2)
                    If FCol < 1 Then FCol = FCol + 80
                    LCol = Col2
                    If LCol > 80 Then LCol = LCol - 80
                    If FCol > LCol Then LCol = LCol + 80
                    For K = LCol To FCol Step -Factor(Row2)
                        AtCol = K
                        If AtCol > 80 Then AtCol = AtCol - 80
                        If AtCol < 1 Then AtCol = AtCol + 80
                        If Not Board(Row2, AtCol).LETT = " " And Not Board(Row2, AtCol).LETT = "" Then Exit For
                        If Board(Row2, AtCol).VAL = "TW" Then
                            Triple = True
                            GoTo 250
                        End If
                    Next K

200:                Row2 = Row1 - 1     'check for tw's before word
                    ' The same two scans repeated on the row above; since Row1 is at least 9 here,
                    ' Row2 is at least 8.
                    FCol = PutLets(M, 2)
                    LCol = FCol
                    Col2 = PutLets(M, 2)
                    FCol = Col2
                    If FCol < 1 Then FCol = FCol + 80
                    LCol = Col2 + 4 * Factor(Row2)
                    If LCol > 80 Then LCol = LCol - 80
                    If FCol > LCol Then LCol = LCol + 80
                    For K = FCol To LCol Step Factor(Row2)
                        AtCol = K
                        If AtCol > 80 Then AtCol = AtCol - 80
                        If AtCol < 1 Then AtCol = AtCol + 80
                        If Not Board(Row2, AtCol).LETT = " " And Not Board(Row2, AtCol).LETT = "" Then Exit For
                        If Board(Row2, AtCol).VAL = "TW" Then
                            Triple = True
                            GoTo 250
                        End If
                    Next K

                    FCol = Col2 - 4 * Factor(Row2)
                    If FCol < 1 Then FCol = FCol + 80
                    LCol = Col2
                    If LCol > 80 Then LCol = LCol - 80
                    If FCol > LCol Then LCol = LCol + 80
                    For K = LCol To FCol Step -Factor(Row2)
                        AtCol = K
                        If AtCol > 80 Then AtCol = AtCol - 80
                        If AtCol < 1 Then AtCol = AtCol + 80
                        If Not Board(Row2, AtCol).LETT = " " And Not Board(Row2, AtCol).LETT = "" Then Exit For
                        If Board(Row2, AtCol).VAL = "TW" Then
                            Triple = True
                            GoTo 250
                        End If
                    Next K
100:                Row1 = PutLets(M, 1)

                    ' For letters in rows 6 to 10, each lower row down to 11 is checked in the
                    ' letter's column and one factor-step either side. The descent stops at the
                    ' first filled square in the letter's own column.
                    If Row1 >= 6 And Row1 <= 10 Then
                        Col1 = PutLets(M, 2)
                        For O = Row1 + 1 To 11
                            If Not Board(O, Col1).LETT = " " And Not Board(O, Col1).LETT = "" Then Exit For
                            If Board(O, Col1).VAL = "TW" Then
                                Triple = True
                                GoTo 250
                            End If
                            AtCol = Col1 - Factor(O)
                            If AtCol > 80 Then AtCol = AtCol - 80
                            If AtCol < 1 Then AtCol = AtCol + 80
                            If Board(O, AtCol).VAL = "TW" Then
                                Triple = True
                                GoTo 250
                            End If
                            AtCol = Col1 + Factor(O)
                            If AtCol > 80 Then AtCol = AtCol - 80
                            If AtCol < 1 Then AtCol = AtCol + 80

                            If Board(O, AtCol).VAL = "TW" Then
                                Triple = True
                                GoTo 250
                            End If
                        Next O
                    End If
                Next M
            End If
250:
            If Plays2(R).DIR = "V" Then    'vertical
                Triple = False
                ' PutLets was filled in ascending row order, so its last entry is the lowest
                ' letter in the column.
                Row1 = PutLets(NumPutLets, 1)
                Col1 = PutLets(NumPutLets, 2) - Factor(Row1)
                Col2 = PutLets(NumPutLets, 2) + Factor(Row1)
                If Col1 < 1 Then Col1 = Col1 + 80
                If Col1 > 80 Then Col1 = Col1 - 80
                If Col2 < 1 Then Col2 = Col2 + 80
                If Col2 > 80 Then Col2 = Col2 - 80
                ' Each neighbouring column is checked from that row down to at most five rows
                ' lower, capped at row 11.
                Row2 = Row1 + 5
                If Row2 > 11 Then Row2 = 11
                For K = Row1 To Row2
                    If Not Board(K, Col1).LETT = " " And Not Board(K, Col1).LETT = "" Then Exit For
                    If Board(K, Col1).VAL = "TW" Then
                        Triple = True
                        GoTo 300
                    End If
                Next K
                For K = Row1 To Row2
                    If Not Board(K, Col2).LETT = " " And Not Board(K, Col2).LETT = "" Then Exit For
                    If Board(K, Col2).VAL = "TW" Then
                        Triple = True
                        GoTo 300
                    End If
                Next K
                ' Then, from the topmost letter to one row below the lowest, each row is scanned
                ' up to five steps left and right of the column.
                Row1 = PutLets(1, 1)   'word builds off TW
                Col1 = PutLets(1, 2)
                Row2 = PutLets(NumPutLets, 1) + 1
                If Row2 > 11 Then Row2 = 11

                For K = Row1 To Row2 'first - below word
                    FCol = Col1 - Factor(K)
                    If FCol > 80 Then FCol = FCol - 80
                    If FCol < 1 Then FCol = FCol + 80
                    ' Leftward example: with Col1 = 4 and a factor of 1, FCol is 3 and LCol is -1,
                    ' which becomes 79. FCol is then raised to 83, so L steps 83 down to 79, read
                    ' as columns 3, 2, 1, 80 and 79.
                    LCol = Col1 - 5 * Factor(K)
                    If LCol > 80 Then LCol = LCol - 80
                    If LCol < 1 Then LCol = LCol + 80
                    If FCol < LCol Then FCol = FCol + 80
                    For L = FCol To LCol Step -Factor(K)
                        AtCol = L
                        If AtCol > 80 Then AtCol = AtCol - 80
                        If AtCol < 1 Then AtCol = AtCol + 80
                        If Not Board(K, AtCol).LETT = " " And Not Board(K, AtCol).LETT = "" Then Exit For
                        If Board(K, AtCol).VAL = "TW" Then
                            Triple = True
                            GoTo 300
                        End If
                    Next L
                    FCol = Col1 + Factor(K)
                    If FCol > 80 Then FCol = FCol - 80
                    If FCol < 1 Then FCol = FCol + 80
                    LCol = Col1 + 5 * Factor(K)
                    If LCol > 80 Then LCol = LCol - 80
                    If LCol < 1 Then LCol = LCol + 80
                    If LCol < FCol Then LCol = LCol + 80
                    For L = FCol To LCol Step Factor(K)
                        AtCol = L
                        If AtCol > 80 Then AtCol = AtCol - 80
                        If AtCol < 1 Then AtCol = AtCol + 80

                        If Not Board(K, AtCol).LETT = " " And Not Board(K, AtCol).LETT = "" Then Exit For
                        If Board(K, AtCol).VAL = "TW" Then
                            Triple = True
                            GoTo 300
                        End If
                    Next L
                Next K
            End If

300:        'if tile is next to tw, take off 14 points
            ' A reachable TW square adds 14 to the deduction. Each letter already sitting on a TW
            ' square gives 14 back, so a play covering one TW square and next to another nets
            ' zero.
            If Triple = True Then Deduct = Deduct + 14

            For N = 1 To NumPutLets
                If Board(PutLets(N, 1), PutLets(N, 2)).VAL = "TW" Then
                    Deduct = Deduct - 14
                End If
            Next N

            For N = 0 To String1.Length - 1    'check for letters used
                ' Each S among the collected letters adds 12 to the deduction, while each U, C or
                ' V lowers it by 3.
                If String1.Substring(N, 1) = "S" Then Deduct = Deduct + 12
                If String1.Substring(N, 1) = "U" Or String1.Substring(N, 1) = "C" Or String1.Substring(N, 1) = "V" Then Deduct = Deduct - 3
            Next N

            'check for duplicate letters
            For N = 1 To 7
                String1 = Rack2(Player, N).LETT
                ' Every ordered pair of distinct slots with the same non-blank letter adds 2, so
                ' two E's add 4 and three E's add 12.
                For O = 1 To 7
                    If Not O = N Then   'can't check itself
                        If Not String1 = " " Then
                            String2 = Rack2(Player, O).LETT
                            If String1 = String2 Then
                                Deduct = Deduct + 2
                            End If
                        End If
                    End If
                Next O
            Next N

            'check for vowel consonant ratio
            NumVowels = 0
            NumConsonants = 0

            For N = 1 To 7
                If Vowels.Contains(Rack2(Player, N).LETT) Then NumVowels = NumVowels + 1
                If Consonants.Contains(Rack2(Player, N).LETT) Then NumConsonants = NumConsonants + 1
            Next N

            If NumVowels + NumConsonants > 0 Then
                ' Penalises drift from a 40 percent vowel share on the remaining rack. With 1
                ' vowel and 4 consonants, the value is |0.2 - 0.4| * 3 * 5 = 3. With 4 consonants
                ' and no vowel, it is 0.4 * 3 * 4 = 4.8, which Convert.ToInt32 rounds to 5.
                J = Convert.ToInt32(Math.Abs(NumVowels / (NumVowels + NumConsonants) - 0.4) * 3 * (NumVowels + NumConsonants))
                Deduct = Deduct + J
            End If

            'now ajust rank by deduction
            If NumUsed < 8 Then
                ' Early in the game each remaining tile deducts three times its points, so keeping
                ' a 4-point tile costs 12.
                For P = 1 To 7  'if less than 8 tiles have been played, deduct for high point tiles
                    Deduct = Deduct + Rack2(Player, P).PTS * 3
                Next P

            Else
                For P = 1 To 7  'after eight tiles, deduct for remaining high point tiles
                    ' Later, only tiles whose points are not 1 deduct, and each deducts its plain
                    ' point value.
                    If Not Rack2(Player, P).PTS = 1 Then Deduct = Deduct + Rack2(Player, P).PTS
                Next P
            End If

            ' RANK was set to SCR at the top of this pass, so the final rank is the score minus
            ' all deductions gathered above.
            Plays2(R).RANK = Plays2(R).RANK - Deduct

        Next R

        'rank second list of plays
        For N = PlayNum2 - 1 To 1 Step -1
            For O = 1 To N
                ' The same descending bubble sort as before, now on RANK, so the best-ranked play
                ' ends up in Plays2(1).
                If Plays2(O).RANK < Plays2(O + 1).RANK Then
                    Play1 = Plays2(O)
                    Plays2(O) = Plays2(O + 1)
                    Plays2(O + 1) = Play1
                End If
            Next O
        Next N

        'if low rank, add to all ranks
        J2 = 100
        ' J2 starts at 100, so it only becomes the true minimum when some rank is below 100. Only
        ' the minimum's sign matters below.
        For O = 1 To PlayNum2
            If Plays2(O).RANK < J2 Then J2 = Plays2(O).RANK
        Next O
        If J2 <= 0 Then
            ' Shifts every rank so the lowest becomes 2: a minimum of -5 gives J5 = 7, and the
            ' order of the list is unchanged.
            J5 = -J2 + 2

            For P = 1 To PlayNum2
                Plays2(P).RANK = Plays2(P).RANK + J5
            Next P

        End If
    End Sub

End Class
