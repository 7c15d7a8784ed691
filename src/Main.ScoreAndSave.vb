' Scores a play, deals the opening racks and writes the game to disk, all through fields shared by
' the class. The board is 11 rows by 80 columns, and the column walks wrap from 80 back to 1.
' CalcScore reads the placed tiles from Lets and NumLets, checks that they touch the existing
' tiles and lie in one line, and then calls CalcRow or CalcCol to add words into CurScore.
' InitRacks takes letters from the pool string TilesUsed into PlayerTiles, and SaveWork and
' SaveWorkOld write Board, the racks, the pool and the turn state in one fixed order.
Partial Public Class Main
    Inherits System.Windows.Forms.Form

#Region "Calculations"
#Region "Score"
    ''' <summary>
    ''' Scores a play whose tiles all lie in column AtCol: the vertical word through the new tiles,
    ''' then one horizontal cross word per new tile, all added into CurScore. A cell counts as new
    ''' when its letter is neither "" nor " " and it is not USED.
    ''' </summary>
    Sub CalcCol()
        Dim I As Integer
        Dim J As Integer
        Dim K As Integer
        Dim L As Integer
        Dim M As Integer
        Dim N As Integer
        Dim O As Integer
        Dim P As Integer
        Dim Q As Integer

        ' NumWords restarts at zero, so words holds only the words scored by this call.
        NumWords = 0
        AtCol = Lets(1, 2)
        ' FRow and LRow bracket the new tiles: the first and the last row, scanning down and then
        ' up, that hold an unused letter.
        For I = 1 To 11
            If Board(I, AtCol).LETT <> "" And _
              Board(I, AtCol).LETT <> " " And Not Board(I, AtCol).USED Then
                FRow = I
                Exit For
            End If
        Next I

        For J = 11 To 1 Step -1
            If Board(J, AtCol).LETT <> "" And _
              Board(J, AtCol).LETT <> " " And Not Board(J, AtCol).USED Then
                LRow = J
                Exit For
            End If
        Next J

        ' Each row from FRow to LRow must hold " " somewhere in its 80 columns; if any row has
        ' none, scoring stops here and CurScore is left untouched.
        For K = FRow To LRow
            EndIn = False
            For L = 1 To 80
                If Board(K, L).LETT = " " Then
                    EndIn = True
                End If
            Next L
            If EndIn = False Then Exit Sub
        Next K

        ' Seven new tiles in the column earn a 50-point bonus; it is added before the gap check
        ' below, so a play with a gap loses it again.
        Ct = 0
        For M = FRow To LRow
            If Board(M, AtCol).LETT <> "" And _
                Board(M, AtCol).LETT <> " " And Not Board(M, AtCol).USED Then
                Ct = Ct + 1
            End If
        Next M
        If Ct = 7 Then CurScore = CurScore + 50

        ' A blank ("" or " ") between the first and last new tile means the tiles are not one
        ' word, so the play scores zero; the score is redrawn only when Level is below 1 or Player
        ' is 1, and never at Level 5.
        For N = FRow To LRow
            If Board(N, AtCol).LETT = "" Or Board(N, AtCol).LETT = " " Then
                CurScore = 0
                If (Level < 1 Or Player = 1) And Level <> 5 Then
                    DrawScore()
                End If
                Exit Sub
            End If
        Next N

        ' Extends the word upward over USED cells; Last keeps the topmost USED row reached, and
        ' the walk stops at row 1 or at an empty or unused cell. Example: new tiles at rows 5 and
        ' 6, USED tiles at rows 3 and 4 and an empty row 2 give F1Row = 3.
        F1Row = FRow - 1
        If F1Row < 1 Then
            F1Row = FRow
        Else
            Last = FRow
            Do
                If Board(F1Row, AtCol).USED Then
                    Last = F1Row
                    F1Row = F1Row - 1
                    If F1Row < 1 Then
                        F1Row = Last
                        Exit Do
                    End If
                End If
            Loop Until Board(F1Row, AtCol).LETT = "" Or _
                Not Board(F1Row, AtCol).USED
            F1Row = Last
        End If

        ' Same walk downward, but it stops only on a cell that is not USED, so L1Row becomes the
        ' lowest USED row in an unbroken run below LRow, or LRow itself.
        L1Row = LRow + 1
        If L1Row > 11 Then
            L1Row = LRow
        Else
            Last = LRow
            Do
                If Board(L1Row, AtCol).USED Then
                    Last = L1Row
                    L1Row = L1Row + 1
                    If L1Row > 11 Then
                        L1Row = Last
                        Exit Do
                    End If
                End If
            Loop Until Board(L1Row, AtCol).USED = False
            L1Row = Last
        End If

        ' A span of one cell is a single letter, so it scores nothing and is not recorded.
        WordScore = 0
        If F1Row <> L1Row Then
            String1 = ""
            ' Letter premiums count only on this turn's tiles: DL doubles, TL triples, and NO, DW
            ' and TW add face value; USED tiles add face value whatever their square.
            For O = F1Row To L1Row
                String1 = String1 + Board(O, AtCol).LETT
                If Not Board(O, AtCol).USED Then
                    If Board(O, AtCol).VAL = "DL" Then _
                      WordScore = WordScore + 2 * Board(O, AtCol).PTS

                    If Board(O, AtCol).VAL = "TL" Then _
                      WordScore = WordScore + 3 * Board(O, AtCol).PTS

                    If Board(O, AtCol).VAL = "NO" Then _
                      WordScore = WordScore + Board(O, AtCol).PTS

                    If Board(O, AtCol).VAL = "DW" Then _
                      WordScore = WordScore + Board(O, AtCol).PTS

                    If Board(O, AtCol).VAL = "TW" Then _
                      WordScore = WordScore + Board(O, AtCol).PTS
                End If

                If Board(O, AtCol).USED Then
                    WordScore = WordScore + Board(O, AtCol).PTS
                End If
            Next O

            ' Word premiums under new tiles then multiply the sum, once per square, so two DW
            ' squares give ×4. Example: 1-point USED tiles at rows 2 and 5 and new tiles at row 3
            ' (DL, 2 points) and row 4 (DW, 1 point) give 1+4+1+1 = 7, doubled to 14.
            For P = FRow To LRow
                If Not Board(P, AtCol).USED Then
                    If Board(P, AtCol).VAL = "TW" Then _
                      WordScore = 3 * WordScore

                    If Board(P, AtCol).VAL = "DW" Then _
                      WordScore = 2 * WordScore
                End If
            Next P

            NumWords = NumWords + 1
            words(NumWords) = String1

            CurScore = CurScore + WordScore
        End If

        ' For each row of the play, a cross word is formed through column AtCol; both walks wrap
        ' between column 80 and column 1.
        For Q = FRow To LRow
            ' The left walk steps over USED and empty cells until it meets a cell that is neither;
            ' Last keeps the last USED column passed, or AtCol if none, and becomes the start of
            ' the cross word.
            F1Col = AtCol - 1
            If F1Col < 1 Then F1Col = 80 + F1Col
            Last = AtCol
            Do
                If Board(Q, F1Col).USED Then
                    Last = F1Col
                    F1Col = F1Col - 1
                    If F1Col < 1 Then F1Col = 80 + F1Col
                End If
                If Board(Q, F1Col).LETT = "" Then
                    F1Col = F1Col - 1
                    If F1Col < 1 Then F1Col = 80 + F1Col
                End If
            Loop Until Not Board(Q, F1Col).USED And _
                Board(Q, F1Col).LETT <> ""
            F1Col = Last

            ' Mirror walk to the right; L1Col ends on the last USED column reached, or on AtCol.
            L1Col = AtCol + 1
            If L1Col > 80 Then L1Col = L1Col - 80
            Last = AtCol
            Do
                If Board(Q, L1Col).USED Then
                    Last = L1Col
                    L1Col = L1Col + 1
                    If L1Col > 80 Then L1Col = L1Col - 80
                End If
                If Board(Q, L1Col).LETT = "" Then
                    L1Col = L1Col + 1
                    If L1Col > 80 Then L1Col = L1Col - 80
                End If
            Loop Until Not Board(Q, L1Col).USED And _
                Board(Q, L1Col).LETT <> ""
            L1Col = Last

            WordScore = 0
            ' A cross word is scored only when it spans more than one column and the row's cell in
            ' AtCol is not USED. When the word crosses column 80, L1Col is raised by 80 so the
            ' loop counts upward and Col folds back: F1Col 79 and L1Col 2 become 79 to 82, reading
            ' columns 79, 80, 1, 2.
            If F1Col <> L1Col And Not Board(Q, AtCol).USED Then
                If F1Col > L1Col Then L1Col = L1Col + 80
                String1 = ""
                For J = F1Col To L1Col
                    If J > 80 Then
                        Col = J - 80
                    Else
                        Col = J
                    End If
                    String1 = String1 + Board(Q, Col).LETT
                    ' Empty cells add no letter and no points; the rest is scored like the main
                    ' word, with premiums on new tiles and face value on USED ones.
                    If Board(Q, Col).LETT <> "" Then
                        If Not Board(Q, Col).USED Then
                            If Board(Q, Col).VAL = "DL" Then _
                              WordScore = WordScore + 2 * Board(Q, Col).PTS

                            If Board(Q, Col).VAL = "TL" Then _
                              WordScore = WordScore + 3 * Board(Q, Col).PTS

                            If Board(Q, Col).VAL = "NO" Then _
                              WordScore = WordScore + Board(Q, Col).PTS

                            If Board(Q, Col).VAL = "DW" Then _
                              WordScore = WordScore + Board(Q, Col).PTS

                            If Board(Q, Col).VAL = "TW" Then _
                              WordScore = WordScore + Board(Q, Col).PTS
                        End If

                        If Board(Q, Col).USED Then
                            WordScore = WordScore + Board(Q, Col).PTS
                        End If
                    End If
                Next J

                ' Only the new tile's own square can multiply a cross word, so this loop runs
                ' exactly once.
                For K = AtCol To AtCol
                    If Board(Q, K).VAL = "TW" Then _
                      WordScore = 3 * WordScore

                    If Board(Q, K).VAL = "DW" Then _
                      WordScore = 2 * WordScore
                Next K

                NumWords = NumWords + 1
                words(NumWords) = String1
            End If

            ' Added on every row; WordScore stays 0 when no cross word was formed.
            CurScore = CurScore + WordScore
        Next Q
    End Sub

    ''' <summary>
    ''' Scores the tiles listed in Lets (row in column 1, column in column 2, NumLets entries).
    ''' After turn 1 the play must touch a USED tile, the tiles must share a row or a column, and
    ''' then CalcRow or CalcCol builds CurScore.
    ''' </summary>
    Sub CalcScore()
        Dim I As Integer
        Dim J As Integer
        Dim K As Integer

        ValidPlay = True

        ' Turn 1 skips this check. Otherwise a tile is connected if the cell above or below it is
        ' USED, or if the nearest non-empty cell to its right or left, wrapping past column 80 or
        ' 1, is USED.
        If Turn <> 1 Then
            LetIn = False
            For I = 1 To NumLets
                Row = Lets(I, 1)
                Col = Lets(I, 2)
                If Row <> 1 Then
                    If Board(Row - 1, Col).USED Then
                        LetIn = True
                        Exit For
                    End If
                End If

                If Row <> 11 Then
                    If Board(Row + 1, Col).USED Then
                        LetIn = True
                        Exit For
                    End If
                End If

                LCol = Col + 1
                If LCol > 80 Then LCol = LCol - 80
                Do Until Board(Row, LCol).LETT <> ""
                    LCol = LCol + 1
                    If LCol > 80 Then LCol = LCol - 80
                Loop
                If Board(Row, LCol).USED Then
                    LetIn = True
                    Exit For
                End If

                LCol = Col - 1
                If LCol < 1 Then LCol = LCol + 80
                Do Until Board(Row, LCol).LETT <> ""
                    LCol = LCol - 1
                    If LCol < 1 Then LCol = LCol + 80
                Loop
                If Board(Row, LCol).USED Then
                    LetIn = True
                    Exit For
                End If
            Next I

            ' An unconnected play scores zero, and unlike the other zero cases the score is not
            ' redrawn.
            If LetIn = False Then
                CurScore = 0
                Exit Sub
            End If
        End If

        ' AlongRow and AlongCol hold the text form of a Boolean from Convert.ToString, so every
        ' test compares against the same conversion.
        AlongRow = Convert.ToString(True)
        Row = Lets(1, 1)
        AtRow = Row
        If NumLets > 1 Then
            For J = 2 To NumLets
                If Lets(J, 1) <> Row Then
                    AlongRow = Convert.ToString(False)
                End If
            Next J
        End If

        AlongCol = Convert.ToString(True)
        Col = Lets(1, 2)
        AtCol = Col
        If NumLets > 1 Then
            For K = 2 To NumLets
                If Lets(K, 2) <> Col Then
                    AlongCol = Convert.ToString(False)
                End If
            Next K
        End If

        ' Tiles that share neither a row nor a column are not one line, so the play scores zero.
        If AlongCol = Convert.ToString(False) And _
          AlongRow = Convert.ToString(False) Then
            CurScore = 0
            If (Level < 1 Or Player = 1) And Level <> 5 Then
                DrawScore()
            End If
            Exit Sub
        End If

        If AlongCol = Convert.ToString(True) And _
          AlongRow = Convert.ToString(False) Then RowCol = "Col"

        If AlongCol = Convert.ToString(False) And _
          AlongRow = Convert.ToString(True) Then RowCol = "Row"

        ' A single tile shares both its row and its column, and it is scored as a row play.
        If AlongCol = Convert.ToString(True) And _
            AlongRow = Convert.ToString(True) Then RowCol = "Row"

        ' CurScore is reset here because CalcRow and CalcCol add into it.
        CurScore = 0

        If RowCol = "Row" Then CalcRow()
        If RowCol = "Col" Then CalcCol()
    End Sub
#End Region

#Region "Init Racks"
    ''' <summary>
    ''' Resets the scores and clears rack slots 0 to 7 of both players to " " with 0 points. It then
    ''' fills slots 1 to 7 with random letters from TilesUsed and turns each drawn character into "
    ''' ".
    ''' </summary>
    Sub InitRacks()
        Dim I As Integer
        Dim N As Integer
        Dim K As Integer
        Dim L As Integer
        Dim M As Integer
        Scores(1, 1) = 0
        Scores(2, 1) = 0
        Scores(1, 2) = 0
        Scores(2, 2) = 0
        For N = 1 To 2
            For K = 0 To 7
                PlayerTiles(N, K).LETT = " "
                PlayerTiles(N, K).PTS = 0
            Next K
        Next N
        For I = 1 To 2
            For M = 1 To 7
                If PlayerTiles(I, M).LETT = " " Then

                    ' J starts equal to the pool length, so the loop runs at least once; Int(Rnd()
                    ' * length) yields 0 to length - 1, which ends it.
                    J = TilesUsed.Length
                    Do Until J <> TilesUsed.Length
                        J = Int(Rnd() * TilesUsed.Length)
                    Loop
                    ' From the random start, probe forward with wraparound to the next non-space
                    ' character; Ct counts the steps, and reaching length + 1 means every position
                    ' was tried and the pool is empty.
                    Ct = 0
                    Do Until TilesUsed(J) <> " " Or Not Ct < TilesUsed.Length + 1
                        J = J + 1
                        If J > TilesUsed.Length - 1 Then J = 0
                        Ct = Ct + 1
                    Loop

                    If Ct >= TilesUsed.Length + 1 Then
                        ' With no letter left, the slot stays " " and Timer1 is enabled; drawing
                        ' goes on for the remaining slots, and each one shows the same message.
                        MsgBox("There are no more letters.")
                        Timer1.Enabled = True
                    Else
                        PlayerTiles(I, M).LETT = TilesUsed(J)

                        ' Points come from the PtsN group that contains the letter; the checks do
                        ' not exclude each other, so a letter in two groups would take the later,
                        ' higher value.
                        If Pts0.Contains(TilesUsed(J)) Then _
                          PlayerTiles(I, M).PTS = 0
                        If Pts1.Contains(TilesUsed(J)) Then _
                          PlayerTiles(I, M).PTS = 1
                        If Pts2.Contains(TilesUsed(J)) Then _
                          PlayerTiles(I, M).PTS = 2
                        If Pts3.Contains(TilesUsed(J)) Then _
                          PlayerTiles(I, M).PTS = 3
                        If Pts4.Contains(TilesUsed(J)) Then _
                          PlayerTiles(I, M).PTS = 4
                        If Pts5.Contains(TilesUsed(J)) Then _
                          PlayerTiles(I, M).PTS = 5
                        If Pts8.Contains(TilesUsed(J)) Then _
                          PlayerTiles(I, M).PTS = 8
                        If Pts10.Contains(TilesUsed(J)) Then _
                          PlayerTiles(I, M).PTS = 10
                        ' The drawn character is replaced by " ", so the pool keeps its length and
                        ' positions. Example: pool "ABC" with J = 1 becomes "A" + " " + "C" = "A
                        ' C".
                        String1 = ""
                        If J = 0 Then
                        Else
                            String1 = String1 + TilesUsed.Substring(0, J)
                        End If
                        String1 = String1 + " "
                        If J = TilesUsed.Length - 1 Then
                        Else
                            String1 = String1 + TilesUsed.Substring(J + 1)
                        End If
                        TilesUsed = String1
                    End If
                End If
            Next M
        Next I

        ' TilesLeft counts the non-space characters left in the pool once both racks are filled.
        Ct = 0
        For L = 0 To TilesUsed.Length - 1
            If TilesUsed(L) <> " " Then Ct = Ct + 1
        Next L
        TilesLeft = Ct

        DrawTiles()
    End Sub
#End Region

#Region "Data Saving"
    ''' <summary>
    ''' Writes the whole game as text to Scores\Game.txt under the startup folder, one value per
    ''' line, replacing any earlier file. Board cells go row by row, five lines each (letter,
    ''' points, used, square, player) for 11 × 80 cells, then 16 rack slots of two lines each; a
    ''' reader must take the values back in exactly this order.
    ''' </summary>
    Sub SaveWork()
        Dim fs As IO.StreamWriter
        FileName = Application.StartupPath + "\Scores\" + "Game.txt"
        fs = New IO.StreamWriter(FileName)
        Dim I As Integer
        Dim J As Integer
        Try

            For I = 1 To 11
                For J = 1 To 80
                    fs.WriteLine(Board(I, J).LETT)
                    fs.WriteLine(Board(I, J).PTS.ToString)
                    fs.WriteLine(Board(I, J).USED.ToString)
                    fs.WriteLine(Board(I, J).VAL)
                    fs.WriteLine(Board(I, J).PLAYER.ToString)
                Next J
            Next I

            For I = 1 To 2
                For J = 0 To 7
                    fs.WriteLine(PlayerTiles(I, J).LETT)
                    fs.WriteLine(PlayerTiles(I, J).PTS.ToString)
                Next J
            Next I

            fs.WriteLine(TilesUsed)

            ' PlayerX comes from the parity of Turn: even turns give 2, odd turns give 1.
            If Turn Mod 2 = 0 Then
                PlayerX = 2
            Else
                PlayerX = 1
            End If

            fs.WriteLine(Turn.ToString)
            fs.WriteLine(Player.ToString)
            fs.WriteLine(Level.ToString)

            ' Each of these two score groups takes three lines; changing that count would shift
            ' every later value for a reader.
            fs.WriteLine(Scores(1, 1).ToString)
            fs.WriteLine(Scores(2, 1).ToString)
            fs.WriteLine(Scores(2, 1).ToString)

            fs.WriteLine(Scores(1, 2).ToString)
            fs.WriteLine(Scores(2, 2).ToString)
            fs.WriteLine(Scores(2, 2).ToString)

            fs.WriteLine(GameOver.ToString)

            fs.WriteLine(CurCol.ToString)
            fs.WriteLine(CurRow.ToString)

            fs.WriteLine(Name1)
            fs.WriteLine(Name2)
            fs.WriteLine(Language)
            fs.WriteLine(Suggestions.ToString)
        Finally
            ' A write that throws still releases the file, so it is not left locked.
            fs.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Saves the same fields in the same order as SaveWork, but in binary form through a
    ''' BinaryWriter to Game SaveW.bin, and FileMode.Create replaces any existing file. Each value
    ''' is written in the binary form of its declared type and strings carry a length prefix, so a
    ''' reader needs the same types in the same order.
    ''' </summary>
    Sub SaveWorkOld()
        FileName = Application.StartupPath + "\Scores\" + "Game SaveW.bin"
        Dim F1 As IO.FileStream = New IO.FileStream(FileName, IO.FileMode.Create, _
            IO.FileAccess.Write)
        Dim W1 As IO.BinaryWriter = New IO.BinaryWriter(F1)
        Dim I As Integer
        Dim J As Integer
        For I = 1 To 11
            For J = 1 To 80
                W1.Write(Board(I, J).LETT)
                W1.Write(Board(I, J).PTS)
                W1.Write(Board(I, J).USED)
                W1.Write(Board(I, J).VAL)
                W1.Write(Board(I, J).PLAYER)
            Next J
        Next I
        For I = 1 To 2
            For J = 0 To 7
                W1.Write(PlayerTiles(I, J).LETT)
                W1.Write(PlayerTiles(I, J).PTS)
            Next J
        Next I
        W1.Write(TilesUsed)

        W1.Write(Turn)
        W1.Write(Player)
        W1.Write(Level)

        W1.Write(Scores(1, 1))
        W1.Write(Scores(2, 1))
        W1.Write(Scores(2, 1))

        W1.Write(Scores(1, 2))
        W1.Write(Scores(2, 2))
        W1.Write(Scores(2, 2))

        W1.Write(GameOver)

        W1.Write(CurCol)
        W1.Write(CurRow)

        W1.Write(Name1)
        W1.Write(Name2)
        W1.Write(Language)
        W1.Write(Suggestions)

        W1.Close()
        F1.Close()
    End Sub
#End Region
#End Region

End Class
