' Chooses and places the computer's move, generates candidate vertical plays, and looks up words
' by bisection over sorted word lists. SelectPlay runs after Main.RankPlays and picks a play from
' Plays2 at random, within a difficulty band around the best rank. It writes the play's new
' letters onto Board, removes the spent tiles from PlayerTiles, and records the new squares in
' Lets and NumLets. CheckWholeWordsVert fills Plays by writing each WordsW candidate into an empty
' vertical span, scoring it with Main.CalcScore, checking it with CheckWordsFast, then erasing it.
' Module-level variables such as String1, String2, Lets and NumLets carry state between these
' steps, so each routine overwrites values the others may have left.
Partial Module Computer


#Region "Calculations"

'''''''''''''''''Calculations'''''''''''''''''''

Sub SelectPlay()

'-----------------------------------------------------------------------------------
'   SELECT PLAY
'-----------------------------------------------------------------------------------

Dim PlayIdx, TileIdx, K As Integer

' No candidate plays were generated, so the board and rack stay unchanged.
If PlayNum = 0 Then Return

' Called before any ranks are read; everything below reads PlayNum2 and Plays2 rather than PlayNum
' and Plays.
Main.RankPlays()

'Find highest rank
J = 0
' Keeps the largest RANK in J and its index in I2; ties keep the earlier play because the test is
' strict.
For PlayIdx = 1 To PlayNum2
    If Plays2(PlayIdx).RANK > J Then
        J = Plays2(PlayIdx).RANK
        I2 = PlayIdx
    End If
Next
' If no play has a positive rank, J becomes 1 so the percentage below never divides by zero.
If J = 0 Then J = 1

'Set minimum score


Select Case Level
' Bands are percentages of the best rank: level 1 accepts plays at 25 to 35 percent of the best,
' while levels 4 and 5 accept plays within 2 percent of it. Any other level leaves MinScore and
' MaxScore as they were.
Case 1
    MinScore = 25
    MaxScore = 35
Case 2
    MinScore = 50
    MaxScore = 60
Case 3
    MinScore = 75
    MaxScore = 85
Case 4
    MinScore = 98
    MaxScore = 102
Case 5
    MinScore = 98
    MaxScore = 102
End Select

'Check for S, J, X, Q, & Z

SIn = False
JIn = False
XIn = False
QIn = False
ZIn = False

' The flags are cleared first so letters from an earlier turn do not carry over, then set from the
' seven rack slots of the current Player.
For TileIdx = 1 To 7
    If PlayerTiles(Player, TileIdx).LETT = "S" Then SIn = True
    If PlayerTiles(Player, TileIdx).LETT = "J" Then JIn = True
    If PlayerTiles(Player, TileIdx).LETT = "X" Then XIn = True
    If PlayerTiles(Player, TileIdx).LETT = "Q" Then QIn = True
    If PlayerTiles(Player, TileIdx).LETT = "Z" Then ZIn = True
Next

TakeOutSome = True


RepeatMinMax:
    
    'Setup range
    
    RangePlayNum = 0
    
    For PlayIdx = 1 To PlayNum2
        
        ' Rank as a whole percentage of the best. For example, a best rank of 40 and a play rank
        ' of 13 give Int(1300 / 40) = 32, inside the level 1 band.
        I7 = Int(Plays2(PlayIdx).RANK * 100 / J)

        If I7 >= MinScore And I7 <= MaxScore Then
            
            LeaveOut = False
    
            If LeaveOut = False Then
        
                RangePlayNum = RangePlayNum + 1
                RangePlays(RangePlayNum) = PlayIdx
            End If
        End If
            
    Next
    
    ' When no play falls in the band, the band widens by 5 on each side and the scan restarts from
    ' an empty range, so at level 1 the second try accepts 20 to 40 percent.
    If RangePlayNum = 0 Then
        MinScore = MinScore - 5
        MaxScore = MaxScore + 5
       GoTo RepeatMinMax
    End If
            

'Pick play from range
                    
ReRandom:
' Rnd returns a value in [0, 1), so this picks an index from 1 to RangePlayNum with equal chance;
' the next line redraws if the result ever lands one past the range.
I = Int(Rnd() * RangePlayNum) + 1

If I = RangePlayNum + 1 Then GoTo ReRandom
                
I2 = RangePlays(I)

' PlayI and I2 both hold the chosen index into Plays2, and the placement code uses them
' interchangeably.
PlayI = I2

If Plays2(PlayI).DIR = "V" Then
                                                    
    'Add new letters to board (vertically)
                                                   
    I = 0
    For K = Plays2(I2).ROW To Plays2(I2).ROW + Plays2(I2).WRD.Length - 1
        ' Squares already marked USED keep their letter. The word index is K - ROW, so the letters
        ' stay aligned even when squares are skipped.
        If Board(K, Plays2(I2).COL).USED = False Then
                                                            
                                                            
            String2 = Plays2(I2).WRD.Substring(K - Plays2(I2).ROW, 1)
                                                            
            'Check for letter in holding area
            LetIn = False
            ' Takes the first rack slot holding exactly this letter.
            For TileIdx = 1 To 7
                If PlayerTiles(Player, TileIdx).LETT = String2 Then
                    LetIn = True
                    J = TileIdx
                    Exit For
                End If
            Next TileIdx
        
            ' When the letter is not on the rack, the first "*" tile is spent instead; this search
            ' has no upper bound, so it depends on such a tile being present.
            If LetIn = False Then
                J = 1
                Do While PlayerTiles(Player, J).LETT <> "*"
                    J = J + 1
                Loop
            End If
        
            ' Emptying the slot stops the same tile from matching again, so a word needing two E's
            ' uses two different E slots.
            PlayerTiles(Player, J).LETT = " "
            PlayerTiles(Player, J).PTS = 0
            
            Col1 = Plays2(I2).COL
            
            Board(K, Col1).LETT = String2
                        
            ' The point value comes from whichever tier string contains the letter; a letter found
            ' in no tier leaves the square's PTS as it was.
            If Pts0.Contains(String2) = True Then
                Board(K, Col1).PTS = 0
            ElseIf Pts1.Contains(String2) = True Then
                Board(K, Col1).PTS = 1
            ElseIf Pts2.Contains(String2) = True Then
                Board(K, Col1).PTS = 2
            ElseIf Pts3.Contains(String2) = True Then
                Board(K, Col1).PTS = 3
            ElseIf Pts4.Contains(String2) = True Then
                Board(K, Col1).PTS = 4
            ElseIf Pts5.Contains(String2) = True Then
                Board(K, Col1).PTS = 5
            ElseIf Pts8.Contains(String2) = True Then
                Board(K, Col1).PTS = 8
            ElseIf Pts10.Contains(String2) = True Then
                Board(K, Col1).PTS = 10
            End If

            I = I + 1
        End If
    Next K

End If

If Plays2(PlayI).DIR = "H" Then
                    
    'Add new letters to board (horzontally)
                    
    Select Case Plays2(PlayI).ROW
        ' The column step between letters depends on the row: 16 on row 1, 8 on row 2, 4 on rows 3
        ' to 5, 2 on rows 6 to 10, and 1 on row 11. Any other row leaves Fact unchanged.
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
                    
    I = 0
    ' Columns past 80 wrap by subtracting 80. For example, row 2 with COL 75 and a three-letter
    ' word visits K = 75, 83, 91, which map to columns 75, 3 and 11.
    For K = Plays2(I2).COL To Plays2(I2).COL + (Plays2(I2).WRD.Length - 1) * Fact Step Fact
            
        Col1 = K
        Do While Col1 > 80
            Col1 = Col1 - 80
        Loop
                        
        If Board(Plays2(I2).ROW, Col1).USED = False Then
                        
        String2 = Plays2(I2).WRD.Substring(I, 1)
                    
        'Check for letter in holding area
        LetIn = False
        ' Same rack lookup and "*" fallback as the vertical branch.
        For TileIdx = 1 To 7
            If PlayerTiles(Player, TileIdx).LETT = String2 Then
                LetIn = True
                J = TileIdx
                Exit For
            End If
        Next TileIdx
                    
        If LetIn = False Then
            J = 1
            Do While PlayerTiles(Player, J).LETT <> "*"
                J = J + 1
            Loop
        End If
                    
        PlayerTiles(Player, J).LETT = " "
        PlayerTiles(Player, J).PTS = 0

        Row1 = Plays2(I2).ROW
                            
        Board(Row1, Col1).LETT = String2
                
                ' Same point-tier lookup as the vertical branch.
                If Pts0.Contains(String2) = True Then
                    Board(Row1, Col1).PTS = 0
                ElseIf Pts1.Contains(String2) = True Then
                    Board(Row1, Col1).PTS = 1
                ElseIf Pts2.Contains(String2) = True Then
                    Board(Row1, Col1).PTS = 2
                ElseIf Pts3.Contains(String2) = True Then
                    Board(Row1, Col1).PTS = 3
                ElseIf Pts4.Contains(String2) = True Then
                    Board(Row1, Col1).PTS = 4
                ElseIf Pts5.Contains(String2) = True Then
                    Board(Row1, Col1).PTS = 5
                ElseIf Pts8.Contains(String2) = True Then
                    Board(Row1, Col1).PTS = 8
                ElseIf Pts10.Contains(String2) = True Then
                    Board(Row1, Col1).PTS = 10
                End If
                            
    End If
                                        
    I = I + 1
    Next K
End If
            


'-----------------------------------------------------------------------------------
'   Find newly-placed-tile locations
'------------------------------------------------------------------------------------


NumLets = 0
                
' The placement above never sets USED, so the squares that just received letters still read as
' unused. This pass collects exactly those squares into Lets as (row, column) pairs, with NumLets
' counting them.
If Plays2(PlayI).DIR = "H" Then
        
    Select Case Plays2(PlayI).ROW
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
                    
        
    I = Plays2(PlayI).ROW
    ' The bound equals COL + (length - 1) * Fact, which covers the same squares and the same wrap
    ' past column 80 as the placement loop.
    For K = Plays2(PlayI).COL To Plays2(PlayI).COL + Plays2(PlayI).WRD.Length * Fact - Fact Step Fact
        Col1 = K
        Do While Col1 > 80
            Col1 = Col1 - 80
        Loop
            If Board(I, Col1).USED = False Then
                NumLets = NumLets + 1
                Lets(NumLets, 1) = I
                Lets(NumLets, 2) = Col1
            End If
    Next
End If
        
        
If Plays2(PlayI).DIR = "V" Then
    ' J is reused as the column here, so the best rank found earlier no longer sits in J after
    ' this routine.
    J = Plays2(PlayI).COL
    For K = Plays2(PlayI).ROW To Plays2(PlayI).ROW + Plays2(PlayI).WRD.Length - 1
        If Board(K, J).USED = False Then
            NumLets = NumLets + 1
            Lets(NumLets, 1) = K
            Lets(NumLets, 2) = J
        End If
    Next K
End If
        
End Sub

#End Region

#Region "Check Whole Words Vert"

'''''''''''''''''Check Whole Words Vert''''''''''''''''''''''''''

Sub CheckWholeWordsVert()


' Leng is raised before each pass, so the loop tries word lengths 2 through 7.
Leng = 1

Dim I, J, J2, K As Integer
Dim Row, Col As Integer

Do
    Leng = Leng + 1
    For Col = 1 To 80
    
        ' On turn 1 only column 1 is searched; later turns try all 80 columns.
        If Turn > 1 Or Col = 1 Then
        
            ' Row + Leng - 1 never exceeds 11, so every candidate ends within rows 1 to 11.
            For Row = 1 To 12 - Leng
            
                If Board(Row, Col).LETT <> "" Then
                
                    LetIn = False
                    
                    ' A span is tried only when none of its squares is USED, so candidates here
                    ' never cross existing tiles.
                    For J = Row To Row + Leng - 1
                        If Board(J, Col).USED = True Then
                            LetIn = True
                        End If
                    Next J
                
                    If LetIn = False Then
                    
                        ' WordsW holds up to 200 words per length, and the first empty string ends
                        ' the list for that length.
                        For J = 1 To 200
                        
                            String101 = WordsW(Leng, J)
                        
                            If String101 = "" Then Exit For
                            
                            NumLets = 0
                            
                            ' Each candidate is written onto the board temporarily, with every
                            ' square added to Lets, so Main.CalcScore scores it as if all its
                            ' letters were new.
                            For J2 = 0 To Leng - 1
                        
                                String2 = String101.Substring(J2, 1)
                            
                                Board(Row + J2, Col).LETT = String2
                                
                                ' J6 keeps its previous value for a letter found in no tier.
                                If Pts0.Contains(String2) = True Then
                                    J6 = 0
                                ElseIf Pts1.Contains(String2) = True Then
                                    J6 = 1
                                ElseIf Pts2.Contains(String2) = True Then
                                    J6 = 2
                                ElseIf Pts3.Contains(String2) = True Then
                                    J6 = 3
                                ElseIf Pts4.Contains(String2) = True Then
                                    J6 = 4
                                ElseIf Pts5.Contains(String2) = True Then
                                    J6 = 5
                                ElseIf Pts8.Contains(String2) = True Then
                                    J6 = 8
                                ElseIf Pts10.Contains(String2) = True Then
                                    J6 = 10
                                End If
                            
                                Board(Row + J2, Col).PTS = J6
                            
                                NumLets = NumLets + 1
                                Lets(NumLets, 1) = Row + J2
                                Lets(NumLets, 2) = Col
                            Next J2
                            
                            CurScore = 0
                            
                            Main.CalcScore()
                            
                            ' Placements scoring zero are dropped without running the word check.
                            If CurScore <> 0 Then
                        
                                Score = CurScore
                        
                                Call CheckWordsFast()
                    
                                ' A play is recorded only when CheckWordsFast reports no bad
                                ' words; String3 collects the formed words, one per line.
                                If NumBadWords = 0 Then
                                    String3 = ""
                                    
                                    'Save play
                                    
                                    For I = 1 To NumWords
                                        String3 = String3 & words(I) & vbCrLf
                                    Next I
                            
                                    ' PlayNum is not reset here, so accepted candidates are
                                    ' appended after whatever Plays already holds.
                                    PlayNum = PlayNum + 1
                            
                                    Plays(PlayNum).ROW = Row
                                    Plays(PlayNum).COL = Col
                                    Plays(PlayNum).WRD = String101
                                    Plays(PlayNum).SCR = Score
                                    Plays(PlayNum).DIR = "V"
                                End If
                            End If
                            
                            ' Writing spaces and zero points back clears the span before the next
                            ' candidate, so candidates never see each other's letters.
                            For J2 = 0 To Leng - 1
                            
                                Board(Row + J2, Col).LETT = " "
                                Board(Row + J2, Col).PTS = 0
                            Next J2
                            
                            
                        Next J
                    End If
                End If
            Next Row
        End If
    Next Col
Loop Until Leng = 7


End Sub

#End Region

#Region "Check short words"

''' <summary>
''' Searches ShortList(1..NShortList), which must be sorted in the order that the &gt; operator
''' applies to strings here.
''' </summary>
Public Function CheckShortList(ByVal Word1 As String) As Boolean

'***********************************************************************************************
'Procedure: CheckShortList
'Purpose:   Uses a binary search with up to 10 iterations to find a word in an array
'           When found, it returns TRUE.
'Arguments: A String to search for
'***********************************************************************************************

Dim Found As Boolean = False

String2 = Word1

FirstI = 1
LastI = NShortList

' Int floors the halved sum, so the midpoint of 1 and 9 is 5.
CurrI = Int((LastI + FirstI) / 2)

' Each pass tests the midpoint and both ends, so once the ends are adjacent and neither matches,
' the word is absent. Ten passes halve the span at most ten times, so a match is only certain for
' lists that narrow that far within ten halvings.
For Ct = 0 To 9

    String1 = ShortList(CurrI)
    
    If String2 = String1 Then
        Found = True
        Exit For
    End If
    
    String1 = ShortList(FirstI)
    
    If String2 = String1 Then
        Found = True
        Exit For
    End If
    
    String1 = ShortList(LastI)
    
    If String2 = String1 Then
        Found = True
        Exit For
    End If

                    
    ' String1 was overwritten by the end checks, so the midpoint entry is fetched again before
    ' choosing a half.
    String1 = ShortList(CurrI)
    
    If FirstI = LastI Then Exit For
    
    ' The bounds move onto the midpoint rather than past it. For example, with 9 entries and the
    ' word at index 7, the first pass sets FirstI to 5 and CurrI to 7, and the second pass
    ' matches.
    If String2 > String1 Then
        FirstI = CurrI
    Else
        LastI = CurrI
    End If
    
    CurrI = Int((LastI + FirstI) / 2)
Next Ct

CheckShortList = Found

End Function

''' <summary>
''' Same bounded search as CheckShortList, run over ShorterList(1..NShorterList).
''' </summary>
Public Function CheckShorterList(ByVal Word1 As String) As Boolean

'***********************************************************************************************
'Procedure: CheckShorterList
'Purpose:   Uses a binary search with up to 10 iterations to find a word in an array
'           When found, it returns TRUE.
'Arguments: A String to search for
'***********************************************************************************************

Dim Found As Boolean = False

String2 = Word1

FirstI = 1
LastI = NShorterList

CurrI = Int((LastI + FirstI) / 2)

For Ct = 0 To 9

    String1 = ShorterList(CurrI)
    
    If String2 = String1 Then
        Found = True
        Exit For
    End If
    
    String1 = ShorterList(FirstI)
    
    If String2 = String1 Then
        Found = True
        Exit For
    End If
    
    String1 = ShorterList(LastI)
    
    If String2 = String1 Then
        Found = True
        Exit For
    End If

                    
    String1 = ShorterList(CurrI)
    
    If FirstI = LastI Then Exit For
    
    If String2 > String1 Then
        FirstI = CurrI
    Else
        LastI = CurrI
    End If
    
    CurrI = Int((LastI + FirstI) / 2)
Next Ct

CheckShorterList = Found

End Function

''' <summary>
''' Returns True when some ShortList entry starts with Word1; an entry shorter than Word1 is
''' compared whole, so it matches only when equal.
''' </summary>
Public Function CheckShortPrefix(ByVal Word1 As String) As Boolean

'***********************************************************************************************
'Procedure: CheckShortPrefix
'Purpose:   Uses a binary search with up to 10 iterations to find a word in an array
'           that starts with the given prefix. When found, it returns TRUE.
'Arguments: A String to search for
'***********************************************************************************************

Dim Found As Boolean = False

String2 = Word1

FirstI = 1
LastI = NShortList

CurrI = Int((LastI + FirstI) / 2)

Ct = 0
Do


'--------------------------------------
        
    If ShortList(FirstI).Length > String2.Length Then
        ' Truncating sorted entries to the prefix length keeps them in order, so bisection still
        ' works; for example, the prefix "QU" matches the entry "QUIT".
        String1 = ShortList(FirstI).Substring(0, String2.Length)
    Else
        String1 = ShortList(FirstI)
    End If
    
    If String2 = String1 Then
        Found = True
        Exit Do
    End If

'--------------------------------------
   
    If ShortList(LastI).Length > String2.Length Then
        String1 = ShortList(LastI).Substring(0, String2.Length)
    Else
        String1 = ShortList(LastI)
    End If
        
    If String2 = String1 Then
        Found = True
        Exit Do
    End If
    

'---------------------------------------
    
    If ShortList(CurrI).Length > String2.Length Then
        String1 = ShortList(CurrI).Substring(0, String2.Length)
    Else
        String1 = ShortList(CurrI)
    End If
        
    If String2 = String1 Then
        Found = True
        Exit Do
    End If
           
    If FirstI = LastI Then Exit Do
    
    ' String1 still holds the truncated midpoint from just above, so unlike CheckShortList no
    ' re-read is needed before choosing a half.
    If String2 > String1 Then
        FirstI = CurrI
    Else
        LastI = CurrI
    End If
    
    CurrI = Int((LastI + FirstI) / 2)
    
    Ct = Ct + 1
    ' Ct caps the search at ten passes, the same limit as the other two lookups.
    If Ct > 9 Then Exit Do
Loop


CheckShortPrefix = Found

End Function

#End Region


End Module
