' Scores a horizontal play whose tiles, listed in Lets, lie in one row of Board, where the 80
' columns wrap so that column 80 borders column 1. A play is scored only if the row holds a " "
' cell. It gets a 50-point bonus when seven new tiles lie in the span, and it is voided when a " "
' cell falls inside the span. The span is then widened left and right over USED cells to form the
' main word, and each placed column is widened up and down within rows 1 to 11 to form cross
' words. Each word goes into words through NumWords, and its score is added to CurScore, which
' this routine does not reset.
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Lets(1, ...) is taken as the leftmost placed tile and Lets(NumLets, ...) as the rightmost,
    ''' with index 1 giving the row and index 2 the column. NumWords is reset so that words only
    ''' lists this play's words.
    ''' </summary>
    Sub CalcRow()
        NumWords = 0
        EndIn = False
        Dim I As Integer
        For I = 1 To 80
            If Board(AtRow, I).LETT = " " Then EndIn = True
        Next I
        ' If the row has no " " cell, the routine leaves CurScore and words unchanged and NumWords
        ' at 0.
        If EndIn = False Then Exit Sub
        Dim J As Integer
        ' The " " check above used AtRow as it stood on entry; from here on, the row comes from
        ' the first placed tile.
        AtRow = Lets(1, 1)
        AtCol = Lets(1, 2)
        FCol = Lets(1, 2)
        LCol = Lets(NumLets, 2)
        F1Col = FCol
        L1Col = LCol
        ' Tiles running from column 78 to column 2 give F1Col 78 and L1Col 82, and Col maps 81 and
        ' 82 back to 1 and 2.
        If F1Col > L1Col Then L1Col = L1Col + 80
        Ct = 0
        For J = F1Col To L1Col
            Col = J
            If Col > 80 Then Col = Col - 80
            If Board(AtRow, Col).LETT <> "" And Board(AtRow, Col).LETT <> " " And Not Board(AtRow, Col).USED Then Ct = Ct + 1
        Next J
        ' Only cells that hold a letter and are not yet USED are counted, so 7 means seven new
        ' tiles in the span. The 50 is added on top of whatever CurScore already held.
        If Ct = 7 Then CurScore = CurScore + 50
        F11Col = FCol
        L11Col = LCol
        If L11Col < F11Col Then L11Col = L11Col + 80
        For J = F11Col To L11Col
            Col = J
            If Col > 80 Then Col = Col - 80
            ' A " " cell inside the placed span voids the play with a score of 0. DrawScore runs
            ' only when Level is below 1 or Player is 1, and never at Level 5.
            If Board(AtRow, Col).LETT = " " Then
                CurScore = 0
                If Level >= 1 And Player <> 1 Or Level = 5 Then Exit Sub

                DrawScore()
                Exit Sub
            End If
        Next J
        LetIn = False
        For I = 1 To 80
            If Board(AtRow, I).LETT = " " Then LetIn = True
        Next I
        If LetIn = False Then
            CurScore = 0
            If (Level < 1 Or Player = 1) And Not Level = 5 Then
                Call DrawScore()
                Exit Sub
            End If
            Exit Sub
        End If
        ' The walk goes left from the cell before FCol, and Last keeps the leftmost USED cell
        ' reached. "" cells are stepped over without moving Last. If the walk wraps back to FCol,
        ' the move is rejected and taken back. The loop stops at the first " " cell.
        F1Col = FCol - 1
        If F1Col < 1 Then F1Col = 80 + F1Col
        Last = FCol
        Do
            If Board(AtRow, F1Col).USED Then
                Last = F1Col
                F1Col = F1Col - 1
                If F1Col < 1 Then F1Col = 80 + F1Col
            End If
            If Board(AtRow, F1Col).LETT = "" Then
                F1Col = F1Col - 1
                If F1Col < 1 Then F1Col = 80 + F1Col
                If F1Col = FCol Then
                    MsgBox("Move is not allowed.")
                    Timer1.Enabled = True
                    ValidPlay = False
                    Call TakeBack(True, True)
                    Exit Sub
                End If
            End If
        Loop Until Board(AtRow, F1Col).LETT = " "
        F1Col = Last
        ' This is the same walk to the right, but it has no wrap-back check. L1Col ends at the
        ' rightmost USED neighbour, or at LCol if there is none.
        L1Col = LCol + 1
        If L1Col > 80 Then L1Col = L1Col - 80
        Last = LCol

        Do

            If Board(AtRow, L1Col).USED = True Then
                Last = L1Col
                L1Col = L1Col + 1
                If L1Col > 80 Then L1Col = L1Col - 80
            End If
            If Board(AtRow, L1Col).LETT = "" Then
                L1Col = L1Col + 1
                If L1Col > 80 Then L1Col = L1Col - 80
            End If
        Loop Until Board(AtRow, L1Col).LETT = " "
        L1Col = Last
        WordScore = 0
        ' A one-cell span gives no main word, so WordScore stays 0.
        If F1Col <> L1Col Then
            If F1Col > L1Col Then
                L11Col = L1Col + 80
                F11Col = F1Col
            Else
                L11Col = L1Col
                F11Col = F1Col
            End If
            String1 = ""
            For J = F11Col To L11Col
                Col = J
                If Col > 80 Then Col = Col - 80
                String1 = String1 + Board(AtRow, Col).LETT
                ' Premium squares count only under new tiles. DW and TW add face value here and
                ' multiply the whole word below. USED letters add their plain PTS, and "" cells
                ' add nothing.
                If Board(AtRow, Col).USED = False And Board(AtRow, Col).LETT <> "" Then
                    If Board(AtRow, Col).VAL = "DL" Then WordScore = WordScore + 2 * Board(AtRow, Col).PTS
                    If Board(AtRow, Col).VAL = "TL" Then WordScore = WordScore + 3 * Board(AtRow, Col).PTS
                    If Board(AtRow, Col).VAL = "NO" Then WordScore = WordScore + Board(AtRow, Col).PTS
                    If Board(AtRow, Col).VAL = "DW" Then WordScore = WordScore + Board(AtRow, Col).PTS
                    If Board(AtRow, Col).VAL = "TW" Then WordScore = WordScore + Board(AtRow, Col).PTS
                End If
                If Board(AtRow, Col).USED Then WordScore = WordScore + Board(AtRow, Col).PTS
            Next J
            NumWords = NumWords + 1
            words(NumWords) = String1
            ' Word multipliers compound, so two new tiles on DW give ×4. For example, a new tile
            ' worth 3 on DW plus a USED tile worth 2 scores (3+2)×2 = 10.
            For J = F11Col To L11Col
                Col = J
                If Col > 80 Then Col = Col - 80
                If Board(AtRow, Col).USED = False Then
                    If Board(AtRow, Col).VAL = "TW" Then WordScore = 3 * WordScore
                    If Board(AtRow, Col).VAL = "DW" Then WordScore = 2 * WordScore
                End If
            Next J
            CurScore = CurScore + WordScore
        End If

        F11Col = FCol
        L11Col = LCol
        If L11Col < F11Col Then L11Col = L11Col + 80
        For J = F11Col To L11Col
            Col = J
            If Col > 80 Then Col = Col - 80
            ' For each placed column, the walk goes up from AtRow over USED cells until it meets a
            ' "" or " " cell, stopping at row 1. The downward walk does the same and stops at row
            ' 11. Last keeps the outermost USED row.
            F1Row = AtRow - 1

            If F1Row < 1 Then
                F1Row = AtRow
            Else
                Last = AtRow
                Do
                    If Board(F1Row, Col).USED Then
                        Last = F1Row
                        F1Row = F1Row - 1
                        If F1Row < 1 Then
                            F1Row = Last
                            Exit Do
                        End If
                    End If
                Loop Until Board(F1Row, Col).LETT = "" Or Board(F1Row, Col).LETT = " "
                F1Row = Last
            End If
            L1Row = AtRow + 1

            If L1Row > 11 Then
                L1Row = AtRow
            Else
                Last = AtRow
                Do
                    If Board(L1Row, Col).USED Then
                        Last = L1Row
                        L1Row = L1Row + 1
                        If L1Row > 11 Then
                            L1Row = Last
                            Exit Do
                        End If
                    End If
                Loop Until Board(L1Row, Col).LETT = "" Or Board(L1Row, Col).LETT = " "
                L1Row = Last
            End If
            WordScore = 0
            ' A cross word counts only when it is longer than one cell and the tile in AtRow is
            ' new and not blank. Otherwise WordScore stays 0, and the add below changes nothing.
            If F1Row <> L1Row And Board(AtRow, Col).USED = False And Board(AtRow, Col).LETT <> "" Then
                String1 = ""
                For I = F1Row To L1Row
                    String1 = String1 + Board(I, Col).LETT
                    If Board(I, Col).LETT <> "" Then
                        If Board(I, Col).USED = False Then
                            If Board(I, Col).VAL = "DL" Then WordScore = WordScore + 2 * Board(I, Col).PTS
                            If Board(I, Col).VAL = "TL" Then WordScore = WordScore + 3 * Board(I, Col).PTS
                            If Board(I, Col).VAL = "NO" Then WordScore = WordScore + Board(I, Col).PTS
                            If Board(I, Col).VAL = "DW" Then WordScore = WordScore + Board(I, Col).PTS
                            If Board(I, Col).VAL = "TW" Then WordScore = WordScore + Board(I, Col).PTS
                        End If
                        If Board(I, Col).USED = True Then WordScore = WordScore + Board(I, Col).PTS
                    End If
                Next I
                NumWords = NumWords + 1
                words(NumWords) = String1
                ' Only the AtRow cell can be new in a cross word, so only its DW or TW multiplies
                ' the word.
                For I = AtRow To AtRow
                    If Board(I, Col).VAL = "TW" Then WordScore = 3 * WordScore
                    If Board(I, Col).VAL = "DW" Then WordScore = 2 * WordScore
                Next I
            End If
            CurScore = CurScore + WordScore
        Next J
    End Sub
End Class
