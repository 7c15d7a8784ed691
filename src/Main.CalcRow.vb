Partial Public Class Main
    Inherits System.Windows.Forms.Form

    Sub CalcRow()
        GlobalVars.NumWords = 0
        GlobalVars.EndIn = False
        Dim I As Integer
        For I = 1 To 80
            ' A row with no " " cell is left unscored.
            If GlobalVars.Board(GlobalVars.AtRow, I).LETT = " " Then GlobalVars.EndIn = True
        Next I
        If GlobalVars.EndIn = False Then Exit Sub
        Dim J As Integer
        GlobalVars.AtRow = GlobalVars.Lets(1, 1)
        GlobalVars.AtCol = GlobalVars.Lets(1, 2)
        GlobalVars.FCol = GlobalVars.Lets(1, 2)
        GlobalVars.LCol = GlobalVars.Lets(GlobalVars.NumLets, 2)
        GlobalVars.F1Col = GlobalVars.FCol
        GlobalVars.L1Col = GlobalVars.LCol
        ' The play wraps past column 80 when its first column is to the right of its last. Adding
        ' 80 keeps the For loop ascending. For example, FCol 78 and LCol 3 loop 78 to 83, which
        ' maps to 78, 79, 80, 1, 2, 3.
        If GlobalVars.F1Col > GlobalVars.L1Col Then GlobalVars.L1Col = GlobalVars.L1Col + 80
        GlobalVars.Ct = 0
        For J = GlobalVars.F1Col To GlobalVars.L1Col
            GlobalVars.Col = J
            If GlobalVars.Col > 80 Then GlobalVars.Col = GlobalVars.Col - 80
            ' Count only tiles placed this turn: cells that are not empty, not " " and not USED.
            If GlobalVars.Board(GlobalVars.AtRow, GlobalVars.Col).LETT <> "" And GlobalVars.Board(GlobalVars.AtRow, GlobalVars.Col).LETT <> " " And Not GlobalVars.Board(GlobalVars.AtRow, GlobalVars.Col).USED Then GlobalVars.Ct = GlobalVars.Ct + 1
        Next J
        ' The bonus is added to whatever CurScore held on entry. This method never resets CurScore
        ' except to 0 on rejection.
        If GlobalVars.Ct = 7 Then GlobalVars.CurScore = GlobalVars.CurScore + 50
        GlobalVars.F11Col = GlobalVars.FCol
        GlobalVars.L11Col = GlobalVars.LCol
        If GlobalVars.L11Col < GlobalVars.F11Col Then GlobalVars.L11Col = GlobalVars.L11Col + 80
        For J = GlobalVars.F11Col To GlobalVars.L11Col
            GlobalVars.Col = J
            If GlobalVars.Col > 80 Then GlobalVars.Col = GlobalVars.Col - 80
            ' A " " cell inside the placed span means the new tiles are not contiguous. The score
            ' becomes 0, which also drops the seven-tile bonus.
            If GlobalVars.Board(GlobalVars.AtRow, GlobalVars.Col).LETT = " " Then
                GlobalVars.CurScore = 0
                ' And binds tighter than Or. The method exits without redrawing when Level is at
                ' least 1 and Player is not 1, or when Level is 5.
                If GlobalVars.Level >= 1 And GlobalVars.Player <> 1 Or GlobalVars.Level = 5 Then Exit Sub

                DrawScore()
                Exit Sub
            End If
        Next J
        GlobalVars.LetIn = False
        For I = 1 To 80
            If GlobalVars.Board(GlobalVars.AtRow, I).LETT = " " Then GlobalVars.LetIn = True
        Next I
        If GlobalVars.LetIn = False Then
            GlobalVars.CurScore = 0
            If (GlobalVars.Level < 1 Or GlobalVars.Player = 1) And Not GlobalVars.Level = 5 Then
                Call DrawScore()
                Exit Sub
            End If
            Exit Sub
        End If
        ' Walk left from the cell before FCol, wrapping 0 to 80. USED cells extend the word and ""
        ' cells are stepped over. The walk stops at the first " " cell.
        GlobalVars.F1Col = GlobalVars.FCol - 1
        If GlobalVars.F1Col < 1 Then GlobalVars.F1Col = 80 + GlobalVars.F1Col
        GlobalVars.Last = GlobalVars.FCol
        Do
            If GlobalVars.Board(GlobalVars.AtRow, GlobalVars.F1Col).USED Then
                GlobalVars.Last = GlobalVars.F1Col
                GlobalVars.F1Col = GlobalVars.F1Col - 1
                If GlobalVars.F1Col < 1 Then GlobalVars.F1Col = 80 + GlobalVars.F1Col
            End If
            If GlobalVars.Board(GlobalVars.AtRow, GlobalVars.F1Col).LETT = "" Then
                GlobalVars.F1Col = GlobalVars.F1Col - 1
                If GlobalVars.F1Col < 1 Then GlobalVars.F1Col = 80 + GlobalVars.F1Col
                ' Stepping left over only "" cells until FCol is reached again means the scan went
                ' all the way around the row. The play is then taken back and marked invalid.
                If GlobalVars.F1Col = GlobalVars.FCol Then
                    MsgBox("Move is not allowed.")
                    Timer1.Enabled = True
                    GlobalVars.ValidPlay = False
                    Call TakeBack(True, True)
                    Exit Sub
                End If
            End If
        Loop Until GlobalVars.Board(GlobalVars.AtRow, GlobalVars.F1Col).LETT = " "
        ' Last holds the leftmost USED cell joined to the play, or FCol if there is none.
        GlobalVars.F1Col = GlobalVars.Last
        GlobalVars.L1Col = GlobalVars.LCol + 1
        If GlobalVars.L1Col > 80 Then GlobalVars.L1Col = GlobalVars.L1Col - 80
        GlobalVars.Last = GlobalVars.LCol

        Do

            If GlobalVars.Board(GlobalVars.AtRow, GlobalVars.L1Col).USED = True Then
                GlobalVars.Last = GlobalVars.L1Col
                GlobalVars.L1Col = GlobalVars.L1Col + 1
                If GlobalVars.L1Col > 80 Then GlobalVars.L1Col = GlobalVars.L1Col - 80
            End If
            If GlobalVars.Board(GlobalVars.AtRow, GlobalVars.L1Col).LETT = "" Then
                GlobalVars.L1Col = GlobalVars.L1Col + 1
                If GlobalVars.L1Col > 80 Then GlobalVars.L1Col = GlobalVars.L1Col - 80
            End If
        Loop Until GlobalVars.Board(GlobalVars.AtRow, GlobalVars.L1Col).LETT = " "
        GlobalVars.L1Col = GlobalVars.Last
        GlobalVars.WordScore = 0
        ' A single cell forms no row word, so it scores only through crossing words.
        If GlobalVars.F1Col <> GlobalVars.L1Col Then
            If GlobalVars.F1Col > GlobalVars.L1Col Then
                GlobalVars.L11Col = GlobalVars.L1Col + 80
                GlobalVars.F11Col = GlobalVars.F1Col
            Else
                GlobalVars.L11Col = GlobalVars.L1Col
                GlobalVars.F11Col = GlobalVars.F1Col
            End If
            GlobalVars.String1 = ""
            For J = GlobalVars.F11Col To GlobalVars.L11Col
                GlobalVars.Col = J
                If GlobalVars.Col > 80 Then GlobalVars.Col = GlobalVars.Col - 80
                GlobalVars.String1 = GlobalVars.String1 + GlobalVars.Board(GlobalVars.AtRow, GlobalVars.Col).LETT
                ' Letter bonuses count only for tiles placed this turn. DL doubles and TL triples
                ' the tile's PTS; NO, DW and TW add PTS once. USED tiles add plain PTS. For
                ' example, a new 3-point tile on TL plus an old 2-point tile gives 11.
                If GlobalVars.Board(GlobalVars.AtRow, GlobalVars.Col).USED = False And GlobalVars.Board(GlobalVars.AtRow, GlobalVars.Col).LETT <> "" Then
                    If GlobalVars.Board(GlobalVars.AtRow, GlobalVars.Col).VAL = "DL" Then GlobalVars.WordScore = GlobalVars.WordScore + 2 * GlobalVars.Board(GlobalVars.AtRow, GlobalVars.Col).PTS
                    If GlobalVars.Board(GlobalVars.AtRow, GlobalVars.Col).VAL = "TL" Then GlobalVars.WordScore = GlobalVars.WordScore + 3 * GlobalVars.Board(GlobalVars.AtRow, GlobalVars.Col).PTS
                    If GlobalVars.Board(GlobalVars.AtRow, GlobalVars.Col).VAL = "NO" Then GlobalVars.WordScore = GlobalVars.WordScore + GlobalVars.Board(GlobalVars.AtRow, GlobalVars.Col).PTS
                    If GlobalVars.Board(GlobalVars.AtRow, GlobalVars.Col).VAL = "DW" Then GlobalVars.WordScore = GlobalVars.WordScore + GlobalVars.Board(GlobalVars.AtRow, GlobalVars.Col).PTS
                    If GlobalVars.Board(GlobalVars.AtRow, GlobalVars.Col).VAL = "TW" Then GlobalVars.WordScore = GlobalVars.WordScore + GlobalVars.Board(GlobalVars.AtRow, GlobalVars.Col).PTS
                End If
                If GlobalVars.Board(GlobalVars.AtRow, GlobalVars.Col).USED Then GlobalVars.WordScore = GlobalVars.WordScore + GlobalVars.Board(GlobalVars.AtRow, GlobalVars.Col).PTS
            Next J
            GlobalVars.NumWords = GlobalVars.NumWords + 1
            GlobalVars.words(GlobalVars.NumWords) = GlobalVars.String1
            For J = GlobalVars.F11Col To GlobalVars.L11Col
                GlobalVars.Col = J
                If GlobalVars.Col > 80 Then GlobalVars.Col = GlobalVars.Col - 80
                If GlobalVars.Board(GlobalVars.AtRow, GlobalVars.Col).USED = False Then
                    ' Word bonuses are applied only after all letters are summed, and they stack.
                    ' Two new tiles on DW give ×4; DW plus TW gives ×6. A 5-point sum with one new
                    ' tile on TW scores 15.
                    If GlobalVars.Board(GlobalVars.AtRow, GlobalVars.Col).VAL = "TW" Then GlobalVars.WordScore = 3 * GlobalVars.WordScore
                    If GlobalVars.Board(GlobalVars.AtRow, GlobalVars.Col).VAL = "DW" Then GlobalVars.WordScore = 2 * GlobalVars.WordScore
                End If
            Next J
            GlobalVars.CurScore = GlobalVars.CurScore + GlobalVars.WordScore
        End If

        GlobalVars.F11Col = GlobalVars.FCol
        GlobalVars.L11Col = GlobalVars.LCol
        If GlobalVars.L11Col < GlobalVars.F11Col Then GlobalVars.L11Col = GlobalVars.L11Col + 80
        For J = GlobalVars.F11Col To GlobalVars.L11Col
            GlobalVars.Col = J
            If GlobalVars.Col > 80 Then GlobalVars.Col = GlobalVars.Col - 80
            ' Columns wrap but rows do not. The scans stop at rows 1 and 11, and at a "" or " "
            ' cell.
            GlobalVars.F1Row = GlobalVars.AtRow - 1

            If GlobalVars.F1Row < 1 Then
                GlobalVars.F1Row = GlobalVars.AtRow
            Else
                GlobalVars.Last = GlobalVars.AtRow
                Do
                    If GlobalVars.Board(GlobalVars.F1Row, GlobalVars.Col).USED Then
                        GlobalVars.Last = GlobalVars.F1Row
                        GlobalVars.F1Row = GlobalVars.F1Row - 1
                        If GlobalVars.F1Row < 1 Then
                            GlobalVars.F1Row = GlobalVars.Last
                            Exit Do
                        End If
                    End If
                Loop Until GlobalVars.Board(GlobalVars.F1Row, GlobalVars.Col).LETT = "" Or GlobalVars.Board(GlobalVars.F1Row, GlobalVars.Col).LETT = " "
                GlobalVars.F1Row = GlobalVars.Last
            End If
            GlobalVars.L1Row = GlobalVars.AtRow + 1

            If GlobalVars.L1Row > 11 Then
                GlobalVars.L1Row = GlobalVars.AtRow
            Else
                GlobalVars.Last = GlobalVars.AtRow
                Do
                    If GlobalVars.Board(GlobalVars.L1Row, GlobalVars.Col).USED Then
                        GlobalVars.Last = GlobalVars.L1Row
                        GlobalVars.L1Row = GlobalVars.L1Row + 1
                        If GlobalVars.L1Row > 11 Then
                            GlobalVars.L1Row = GlobalVars.Last
                            Exit Do
                        End If
                    End If
                Loop Until GlobalVars.Board(GlobalVars.L1Row, GlobalVars.Col).LETT = "" Or GlobalVars.Board(GlobalVars.L1Row, GlobalVars.Col).LETT = " "
                GlobalVars.L1Row = GlobalVars.Last
            End If
            ' This is reset for each column, so a column with no crossing word adds 0 at the end
            ' of the loop.
            GlobalVars.WordScore = 0
            ' A crossing word is scored only if it reaches beyond AtRow and the tile at AtRow in
            ' this column was placed this turn.
            If GlobalVars.F1Row <> GlobalVars.L1Row And GlobalVars.Board(GlobalVars.AtRow, GlobalVars.Col).USED = False And GlobalVars.Board(GlobalVars.AtRow, GlobalVars.Col).LETT <> "" Then
                GlobalVars.String1 = ""
                For I = GlobalVars.F1Row To GlobalVars.L1Row
                    GlobalVars.String1 = GlobalVars.String1 + GlobalVars.Board(I, GlobalVars.Col).LETT
                    If GlobalVars.Board(I, GlobalVars.Col).LETT <> "" Then
                        If GlobalVars.Board(I, GlobalVars.Col).USED = False Then
                            If GlobalVars.Board(I, GlobalVars.Col).VAL = "DL" Then GlobalVars.WordScore = GlobalVars.WordScore + 2 * GlobalVars.Board(I, GlobalVars.Col).PTS
                            If GlobalVars.Board(I, GlobalVars.Col).VAL = "TL" Then GlobalVars.WordScore = GlobalVars.WordScore + 3 * GlobalVars.Board(I, GlobalVars.Col).PTS
                            If GlobalVars.Board(I, GlobalVars.Col).VAL = "NO" Then GlobalVars.WordScore = GlobalVars.WordScore + GlobalVars.Board(I, GlobalVars.Col).PTS
                            If GlobalVars.Board(I, GlobalVars.Col).VAL = "DW" Then GlobalVars.WordScore = GlobalVars.WordScore + GlobalVars.Board(I, GlobalVars.Col).PTS
                            If GlobalVars.Board(I, GlobalVars.Col).VAL = "TW" Then GlobalVars.WordScore = GlobalVars.WordScore + GlobalVars.Board(I, GlobalVars.Col).PTS
                        End If
                        If GlobalVars.Board(I, GlobalVars.Col).USED = True Then GlobalVars.WordScore = GlobalVars.WordScore + GlobalVars.Board(I, GlobalVars.Col).PTS
                    End If
                Next I
                GlobalVars.NumWords = GlobalVars.NumWords + 1
                GlobalVars.words(GlobalVars.NumWords) = GlobalVars.String1
                ' Only the cell in AtRow can carry a word bonus for a crossing word, because the
                ' other cells walked over are USED. This loop therefore runs once.
                For I = GlobalVars.AtRow To GlobalVars.AtRow
                    If GlobalVars.Board(I, GlobalVars.Col).VAL = "TW" Then GlobalVars.WordScore = 3 * GlobalVars.WordScore
                    If GlobalVars.Board(I, GlobalVars.Col).VAL = "DW" Then GlobalVars.WordScore = 2 * GlobalVars.WordScore
                Next I
            End If
            GlobalVars.CurScore = GlobalVars.CurScore + GlobalVars.WordScore
        Next J
    End Sub
End Class
