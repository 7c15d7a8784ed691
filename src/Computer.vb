' Checks and scores word placements on a board of 11 rows by 80 columns, where each row is a ring:
' a column past 80 wraps to 1, and Factor sets how many columns apart a row's cells lie, so row 1
' holds five cells and row 11 holds all 80. CheckFits and CheckFitsWhole test whether a word of a
' given length can go across a row or down a column. CalcScore2 first calls CheckFits, then reads
' the letters already written into Board to collect every word formed into WDS and total their
' points in CurScore. Board, the word list and the scoring variables are module-level state shared
' with the rest of the program, so tiles must be on Board before scoring, and results are read
' back from those variables afterwards. Square premiums count only on cells whose USED flag is
' False.
Partial Module Computer
    Dim DataStream As System.IO.FileStream
    Dim DataReader As System.IO.BinaryReader
    Dim DataFileName As String = "c:\WheelFiles\data\words.bin"

    ''' <summary>
    ''' Column step between neighbouring cells of a row; 80 divided by the step gives the row's cell
    ''' count. Row 1 has cells at 1, 17, 33, 49 and 65, row 3 has 20 cells four columns apart, and
    ''' any row outside 1 to 11 gets 0.
    ''' </summary>
    Public Function Factor(ByVal Row0 As Integer) As Integer
        Factor = 0
        Select Case Row0
            Case 1 : Factor = 16
            Case 2 : Factor = 8
            Case 3 : Factor = 4
            Case 4 : Factor = 4
            Case 5 : Factor = 4
            Case 6 : Factor = 2
            Case 7 : Factor = 2
            Case 8 : Factor = 2
            Case 9 : Factor = 2
            Case 10 : Factor = 2
            Case 11 : Factor = 1
        End Select
        If Row0 > 11 Or Row0 < 1 Then Factor = 0
    End Function

    ''' <summary>
    ''' Starts True and turns False on the first failed test. Across, the row needs more free cells
    ''' (USED False) than Length, and each of the Length cells from Col0, stepped by the row's
    ''' factor and wrapped into 1 to 80, must hold a space. Down, the word must end by row 11 and
    ''' each row at Col0 must hold a space. FCol, LCol, FRow, LRow and AtCol are module-level and
    ''' keep this call's values.
    ''' </summary>
    Public Function CheckFitsWhole(ByVal Row0 As Integer, ByVal Col0 As Integer, ByVal Length As Integer, ByVal Dir2 As String) As Boolean
        Dim Sp As Integer
        Dim Zin As Integer
        Dim ZinV As Integer
        Dim AtRow1 As Integer
        CheckFitsWhole = True

        If Dir2 = "H" Then
            Sp = 0
            For Zin = 1 To 80 Step Factor(Row0)
                If Board(Row0, Zin).USED = False Then Sp = Sp + 1
            Next Zin
            ' The count covers the whole ring, not just the target span: a four-letter word on row
            ' 1 needs all five cells free.
            If Sp < Length + 1 Then CheckFitsWhole = False : GoTo LblSkip

            FCol = Col0
            ' On row 6 (step 2), Col0 77 and Length 4 give 83; the loop visits 77, 79, 81 and 83,
            ' and the wrap turns these into 77, 79, 1 and 3.
            LCol = Col0 + (Length - 1) * Factor(Row0)
            For ZinV = FCol To LCol Step Factor(Row0)
                ' The two labelled lines that follow jump back to themselves until AtCol lies in 1
                ' to 80, so even a span reaching far past either end wraps correctly.
                AtCol = ZinV
1046:           If AtCol > 80 Then AtCol = AtCol - 80 : GoTo 1046
1026:           If AtCol < 1 Then AtCol = AtCol + 80 : GoTo 1026
                ' Only a single space passes, so a cell holding an empty string also counts as
                ' occupied here.
                If Board(Row0, AtCol).LETT <> " " Then CheckFitsWhole = False : GoTo LblSkip
            Next ZinV
        End If 'H

        If Dir2 = "V" Then
            FRow = Row0
            LRow = Row0 + Length - 1
            ' Vertical words do not wrap, so a word starting at row 9 may be at most three letters
            ' long.
            If LRow > 11 Then CheckFitsWhole = False : GoTo LblSkip

            For AtRow1 = FRow To LRow
                ' The same column number is tested on every row, whatever that row's step is.
                If Board(AtRow1, Col0).LETT <> " " Then CheckFitsWhole = False : Exit For
            Next AtRow1
        End If 'V
LblSkip:
    End Function

    ''' <summary>
    ''' A looser test than CheckFitsWhole that counts only cells whose USED flag is False, ignoring
    ''' letters and adjacency. Down, at least Length such cells must lie from Row0 to row 11 in
    ''' Col0. Across, the whole ring must have at least Length+1. The result starts False, so any
    ''' Dir other than H or V returns False.
    ''' </summary>
    Public Function CheckFits(ByVal Row0 As Integer, ByVal Col0 As Integer, ByVal Length As Integer, ByVal Dir As String) As Boolean
        Dim Sp As Integer
        Dim Zin As Integer
        Dim ZinV As Integer
        CheckFits = False

        If Dir = "V" Then
            Sp = 0
            For ZinV = Row0 To 11
                If Board(ZinV, Col0).USED = False Then Sp = Sp + 1
            Next ZinV
            If Sp >= Length Then CheckFits = True
        End If 'V

        If Dir = "H" Then
            Sp = 0
            For Zin = 1 To 80 Step Factor(Row0)
                If Board(Row0, Zin).USED = False Then Sp = Sp + 1
            Next Zin
            If Sp >= Length + 1 Then CheckFits = True
        End If 'H
    End Function

    ''' <summary>
    ''' Scores the word through (FRow0, FCol0) in direction Dir, using letters already on Board. The
    ''' main word and each cross word of two or more letters are left in WDS(1..NumWDS), and the
    ''' total in CurScore. If CheckFits rejects the length, the method returns early and those
    ''' module values keep whatever they held before. LRow0 and LCol0 serve only that length check;
    ''' the word's true ends are found by walking the board.
    ''' </summary>
    Public Sub CalcScore2(ByVal FRow0 As Integer, ByVal FCol0 As Integer, ByVal LRow0 As Integer, ByVal LCol0 As Integer, ByVal Dir As String)
        Dim z As Integer
        Dim Zin As Integer
        Dim CurLen As Integer
        Dim ZinStart As Integer
        Dim ZinStop As Integer
        Dim Zint As Integer
        Dim Zint2 As Integer

        'get length
        If Dir = "H" Then CurLen = Convert.ToInt32((LCol0 - FCol0) / Factor(FRow0)) + 1 Else CurLen = LRow0 + 1 - FRow0
        ' A word across the seam ends at a lower column than it starts, so its cells are counted
        ' round the ring: 79 to 2 on row 11 is four cells.
        If Dir = "H" And CurLen < 1 Then CurLen = CurLen + 80 / Factor(FRow0)

        'fits or not?
        If CheckFits(FRow0, FCol0, CurLen, Dir) = False Then Exit Sub

        'get row n col..
        z = FCol0
        ' z is the starting cell's column and Zin its row; both branches grow the word outward
        ' from this cell.
        Zin = FRow0

        'check VERTICAL words
        If Dir = "V" Then
            ' Resetting the count here discards words left in WDS by any earlier call.
            NumWDS = 0

            'go to top of word
            ZinStart = Zin
            ' Walks up until a cell holds a space or an empty string, then steps back one row to
            ' reach the first letter; the walk for the bottom mirrors this.
            Do While Board(ZinStart, z).LETT <> " " And Board(ZinStart, z).LETT <> ""
                ZinStart = ZinStart - 1
            Loop
            ZinStart = ZinStart + 1

            'go to bottom of word
            ZinStop = Zin
            Do While Board(ZinStop, z).LETT <> " " And Board(ZinStop, z).LETT <> ""
                ZinStop = ZinStop + 1
            Loop
            ZinStop = ZinStop - 1

            'extract word
            WordCalc = ""
            For Zint = ZinStart To ZinStop
                WordCalc = WordCalc & Board(Zint, z).LETT
            Next Zint
            NumWDS = NumWDS + 1
            WDS(NumWDS) = WordCalc

            'Get score:letter x value
            CurScore = 0
            Ct = 0

            'bonus?
            For Zint = ZinStart To ZinStop
                ' Letters on cells whose USED flag is False are counted as tiles laid in this
                ' move, and exactly seven of them earns 50 extra.
                If Board(Zint, z).LETT <> "" And Board(Zint, z).LETT <> " " And Board(Zint, z).USED = False Then Ct = Ct + 1
            Next Zint
            If Ct = 7 Then
                CurScore = CurScore + 50
            End If 'BONUS

            WordScore = 0
            AtCol = z 'to use Board(Zin,AtCol) syntax
            ' Premiums apply only on cells with USED False; a cell with USED True adds its plain
            ' PTS, and an unused cell whose VAL matches none of the five names adds nothing. For
            ' PTS 2, 3 and 1 on an unused DL, a used cell and an unused DW, the sum is 4+3+1=8,
            ' which the doubling loop makes 16.
            For Zint = ZinStart To ZinStop
                If Board(Zint, AtCol).USED = False Then
                    If Board(Zint, AtCol).VAL = "DL" Then WordScore = WordScore + 2 * Board(Zint, AtCol).PTS
                    If Board(Zint, AtCol).VAL = "TL" Then WordScore = WordScore + 3 * Board(Zint, AtCol).PTS
                    If Board(Zint, AtCol).VAL = "NO" Then WordScore = WordScore + 1 * Board(Zint, AtCol).PTS
                    If Board(Zint, AtCol).VAL = "DW" Then WordScore = WordScore + 1 * Board(Zint, AtCol).PTS
                    If Board(Zint, AtCol).VAL = "TW" Then WordScore = WordScore + 1 * Board(Zint, AtCol).PTS
                End If
                If Board(Zint, AtCol).USED = True Then WordScore = WordScore + Board(Zint, AtCol).PTS
            Next Zint

            'multiply by 3 or 2 if needed
            For Zint = ZinStart To ZinStop
                ' Multipliers compound: two unused DW cells in one word give four times the sum,
                ' and a DW with a TW gives six times.
                If Board(Zint, AtCol).USED = False Then
                    If Board(Zint, AtCol).VAL = "TW" Then WordScore = 3 * WordScore
                    If Board(Zint, AtCol).VAL = "DW" Then WordScore = 2 * WordScore
                End If
            Next Zint

            'add word score
            CurScore = CurScore + WordScore

            'check all perpendicular words too...
            For Zint = ZinStart To ZinStop
                WordScore = 0
                ' Only rows with a new tile can form a new cross word. ZinStart and ZinStop are
                ' reused below as column bounds; VB fixed the range of this For loop when it
                ' began, so it still runs over the original rows.
                If Board(Zint, z).USED = False Then
                    ZinStart = z
                    Do While Board(Zint, ZinStart).LETT <> " " And Board(Zint, ZinStart).LETT <> ""
                        ZinStart = ZinStart - Factor(Zint)
                        ' Column walks wrap, so a cross word may straddle the seam between column
                        ' 80 and column 1.
                        If ZinStart < 1 Then ZinStart = ZinStart + 80
                    Loop
                    ZinStart = ZinStart + Factor(Zint)
                    If ZinStart > 80 Then ZinStart = ZinStart - 80
                    ZinStop = z
                    Do While Board(Zint, ZinStop).LETT <> " " And Board(Zint, ZinStop).LETT <> ""
                        ZinStop = ZinStop + Factor(Zint)
                        If ZinStop > 80 Then ZinStop = ZinStop - 80
                    Loop
                    ZinStop = ZinStop - Factor(Zint)
                    If ZinStop < 1 Then ZinStop = ZinStop + 80
                    ' Unwraps the stop so the loops below can count upward. For example, start 77
                    ' and stop 3 on row 6 become 77 to 83, and the AtCol adjustment folds these
                    ' back to 77, 79, 1 and 3.
                    If ZinStart > ZinStop Then ZinStop = ZinStop + 80
                    ' Equal ends mean the new tile has no horizontal neighbour, so no cross word
                    ' is recorded or scored.
                    If ZinStart <> ZinStop Then

                        'extract word
                        WordCalc = ""
                        For Zint2 = ZinStart To ZinStop Step Factor(Zint)
                            AtCol = Zint2
                            If AtCol < 1 Then AtCol = AtCol + 80
                            If AtCol > 80 Then AtCol = AtCol - 80
                            WordCalc = WordCalc & Board(Zint, AtCol).LETT
                        Next Zint2

                        'add word
                        NumWDS = NumWDS + 1
                        WDS(NumWDS) = WordCalc

                        'Caluclate word score
                        For Zint2 = ZinStart To ZinStop Step Factor(Zint)
                            AtCol = Zint2
                            If AtCol < 1 Then AtCol = AtCol + 80
                            If AtCol > 80 Then AtCol = AtCol - 80

                            If Board(Zint, AtCol).USED = False Then
                                If Board(Zint, AtCol).VAL = "DL" Then WordScore = WordScore + 2 * Board(Zint, AtCol).PTS
                                If Board(Zint, AtCol).VAL = "TL" Then WordScore = WordScore + 3 * Board(Zint, AtCol).PTS
                                If Board(Zint, AtCol).VAL = "NO" Then WordScore = WordScore + 1 * Board(Zint, AtCol).PTS
                                If Board(Zint, AtCol).VAL = "DW" Then WordScore = WordScore + Board(Zint, AtCol).PTS
                                If Board(Zint, AtCol).VAL = "TW" Then WordScore = WordScore + Board(Zint, AtCol).PTS
                            End If

                            If Board(Zint, AtCol).USED = True Then WordScore = WordScore + Board(Zint, AtCol).PTS
                        Next Zint2

                        'double/triple word?
                        For Zint2 = ZinStart To ZinStop Step Factor(Zint)
                            AtCol = Zint2
                            If AtCol < 1 Then AtCol = AtCol + 80
                            If AtCol > 80 Then AtCol = AtCol - 80
                            If Board(Zint, AtCol).USED = False Then
                                If Board(Zint, AtCol).VAL = "TW" Then WordScore = 3 * WordScore
                                If Board(Zint, AtCol).VAL = "DW" Then WordScore = 2 * WordScore
                            End If
                        Next Zint2
                    End If
                End If
                ' WordScore was reset at the top of this pass, so rows without a cross word add 0.
                CurScore = CurScore + WordScore
            Next Zint

        End If 'verticle

        If Dir = "H" Then

            NumWDS = 0

            'go to start of word
            ZinStart = z
            ' The same walk as the vertical branch, but it moves around the ring by Factor(Zin),
            ' and a step below column 1 wraps to the high end.
            Do While Board(Zin, ZinStart).LETT <> " " And Board(Zin, ZinStart).LETT <> ""
                ZinStart = ZinStart - Factor(Zin)
                If ZinStart < 1 Then ZinStart = ZinStart + 80
            Loop
            ZinStart = ZinStart + Factor(Zin)
            If ZinStart > 80 Then ZinStart = ZinStart - 80

            'go to end of word
            ZinStop = z
            Do While Board(Zin, ZinStop).LETT <> " " And Board(Zin, ZinStop).LETT <> ""
                ZinStop = ZinStop + Factor(Zin)
                If ZinStop > 80 Then ZinStop = ZinStop - 80
            Loop
            ZinStop = ZinStop - Factor(Zin)
            If ZinStop < 1 Then ZinStop = ZinStop + 80
            ' A word that crosses the seam gets a stop above 80, so the loops that follow still
            ' count upward; each reads its cell through AtCol folded back into 1 to 80.
            If ZinStop < ZinStart Then ZinStop = ZinStop + 80

            'extract word
            WordCalc = ""
            For Zint = ZinStart To ZinStop Step Factor(Zin)
                AtCol = Zint
                If AtCol > 80 Then AtCol = AtCol - 80
                If AtCol < 1 Then AtCol = AtCol + 80
                WordCalc = WordCalc & Board(Zin, AtCol).LETT
            Next Zint
            NumWDS = NumWDS + 1
            WDS(NumWDS) = WordCalc

            'Get letter x value
            CurScore = 0
            Ct = 0

            'bONUS?
            For Zint = ZinStart To ZinStop Step Factor(Zin)
                AtCol = Zint
                If AtCol > 80 Then AtCol = AtCol - 80
                If AtCol < 1 Then AtCol = AtCol + 80
                If Board(Zin, AtCol).LETT <> "" And Board(Zin, AtCol).LETT <> " " And Board(Zin, AtCol).USED = False Then
                    Ct = Ct + 1
                End If
            Next Zint
            If Ct = 7 Then
                CurScore = CurScore + 50
            End If 'bONUS

            'score
            WordScore = 0
            ' AtRow is module-level and stays set to the word's row after the call returns.
            AtRow = Zin 'to use Board(AtRow,AtCol) syntax
            For Zint = ZinStart To ZinStop Step Factor(Zin)
                AtCol = Zint
                If AtCol > 80 Then AtCol = AtCol - 80
                If AtCol < 1 Then AtCol = AtCol + 80
                If Board(AtRow, AtCol).USED = False Then
                    If Board(AtRow, AtCol).VAL = "DL" Then WordScore = WordScore + 2 * Board(AtRow, AtCol).PTS
                    If Board(AtRow, AtCol).VAL = "TL" Then WordScore = WordScore + 3 * Board(AtRow, AtCol).PTS
                    If Board(AtRow, AtCol).VAL = "NO" Then WordScore = WordScore + 1 * Board(AtRow, AtCol).PTS
                    If Board(AtRow, AtCol).VAL = "DW" Then WordScore = WordScore + 1 * Board(AtRow, AtCol).PTS
                    If Board(AtRow, AtCol).VAL = "TW" Then WordScore = WordScore + 1 * Board(AtRow, AtCol).PTS
                End If
                If Board(AtRow, AtCol).USED = True Then WordScore = WordScore + Board(AtRow, AtCol).PTS
            Next Zint

            'multiply by 3 or 2 if needed
            For Zint = ZinStart To ZinStop Step Factor(AtRow)
                AtCol = Zint
                If AtCol > 80 Then AtCol = AtCol - 80
                If AtCol < 1 Then AtCol = AtCol + 80
                If Board(AtRow, AtCol).USED = False Then
                    If Board(AtRow, AtCol).VAL = "TW" Then WordScore = 3 * WordScore
                    If Board(AtRow, AtCol).VAL = "DW" Then WordScore = 2 * WordScore
                End If
            Next Zint

            'add word score
            CurScore = CurScore + WordScore

            'check all perpendicular words too...
            For Zint = ZinStart To ZinStop Step Factor(Zin)
                AtCol = Zint
                If AtCol > 80 Then AtCol = AtCol - 80
                If AtCol < 1 Then AtCol = AtCol + 80
                WordScore = 0
                ' Cross words run down the column through each new tile. ZinStart and ZinStop now
                ' hold rows, and this does not disturb the bounds of the enclosing loop, which
                ' were fixed when it started.
                If Board(Zin, AtCol).USED = False Then
                    ZinStart = Zin
                    Do While Board(ZinStart, AtCol).LETT <> " " And Board(ZinStart, AtCol).LETT <> ""
                        ZinStart = ZinStart - 1
                    Loop
                    ZinStart = ZinStart + 1
                    ZinStop = Zin
                    Do While Board(ZinStop, AtCol).LETT <> " " And Board(ZinStop, AtCol).LETT <> ""
                        ZinStop = ZinStop + 1
                    Loop
                    ZinStop = ZinStop - 1
                    WordCalc = ""
                    For Zint2 = ZinStart To ZinStop
                        WordCalc = WordCalc & Board(Zint2, AtCol).LETT
                    Next Zint2
                    ' WordCalc is built before this test, so after a lone tile it holds that
                    ' single letter, even though nothing is added to WDS.
                    If ZinStart <> ZinStop Then
                        NumWDS = NumWDS + 1
                        WDS(NumWDS) = WordCalc
                        For Zint2 = ZinStart To ZinStop
                            If Board(Zint2, AtCol).USED = False Then
                                If Board(Zint2, AtCol).VAL = "DL" Then WordScore = WordScore + 2 * Board(Zint2, AtCol).PTS
                                If Board(Zint2, AtCol).VAL = "TL" Then WordScore = WordScore + 3 * Board(Zint2, AtCol).PTS
                                If Board(Zint2, AtCol).VAL = "NO" Then WordScore = WordScore + 1 * Board(Zint2, AtCol).PTS
                                If Board(Zint2, AtCol).VAL = "DW" Then WordScore = WordScore + Board(Zint2, AtCol).PTS
                                If Board(Zint2, AtCol).VAL = "TW" Then WordScore = WordScore + Board(Zint2, AtCol).PTS
                            End If
                            If Board(Zint2, AtCol).USED = True Then WordScore = WordScore + Board(Zint2, AtCol).PTS
                        Next Zint2
                        'add up
                        For Zint2 = ZinStart To ZinStop
                            If Board(Zint2, AtCol).USED = False Then
                                If Board(Zint2, AtCol).VAL = "TW" Then WordScore = 3 * WordScore
                                If Board(Zint2, AtCol).VAL = "DW" Then WordScore = 2 * WordScore
                            End If
                        Next Zint2
                    End If
                End If
                ' Each new tile's cross-word score is added to the same CurScore as the main word
                ' and the bonus.
                CurScore = CurScore + WordScore
            Next Zint
        End If 'H

    End Sub

End Module
