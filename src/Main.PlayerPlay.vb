' Runs each turn and draws the round board. PlayerPlay branches on Level and Player: at Level 5
' the computer plays both sides, at Levels 1 to 4 it plays player 2, and otherwise the turn is
' handed to a person by enabling the rack and buttons. A computer turn builds candidate plays with
' AllPossible, filters them with the whole-word and cross-word checks, and then either commits one
' through SelectPlay and Play or passes or exchanges, counting in Pass until four end the game.
' MakeBoard copies the ring arrays C1 to C11 into Board. DrawBoardOld paints Board as eleven
' concentric rings of 80 columns, rotated so that StartCol points straight down from the centre.
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Blanks all seven slots of both racks; a single space, not an empty string, marks an empty
    ''' slot, matching the drawing code's test for " ".
    ''' </summary>
    Public Sub ClearRacks()

        Dim Y As Integer

        For Y = 1 To 7

            PlayerTiles(1, Y).LETT = " "
            PlayerTiles(2, Y).LETT = " "

        Next Y

    End Sub

    ''' <summary>
    ''' Starts the turn of PlayerX by storing it in the shared Player field, which every branch
    ''' below reads. The order of the Level tests matters because the Level 5 and computer branches
    ''' exit early and never reach the human setup at the end.
    ''' </summary>
    Public Sub PlayerPlay(ByVal PlayerX As Integer)

        Player = PlayerX

        ' Levels below 1 are games between two people, so the rack is drawn with the letters
        ' hidden until the player is announced.
        If Level < 1 Then

            DrawRack(False)

        End If

        ' At Level 5 the computer moves for both players, so every control is disabled while it
        ' searches.
        If Level = 5 Then

            DisableSugs()
            butPlay.Enabled = False
            butPass.Enabled = False
            butTakeBack.Enabled = False
            butExchange.Enabled = False
            butShuffle.Enabled = False
            butPlus2.Enabled = False
            butPlus8.Enabled = False
            butMinus2.Enabled = False
            butMinus8.Enabled = False
            DrawRack(True)

            ' PlayNum is cleared both before and after AllPossible, so it is read below as the
            ' count that the checks leave; if it is still zero after them, no legal play exists.
            PlayNum = 0
            AllPossible()
            PlayNum = 0

            PleaseWait("")
            CheckWholeWordsHorVer()
            ' On the first turn there are no placed tiles to cross, so only the whole-word check
            ' runs.
            If Turn <> 1 Then
                CheckCrossVert()
                CheckCrossHor()
            End If

            String1 = ""
            Dim WX As Integer
            For WX = 1 To PlayNum
                String1 = String1 & Plays(WX).WRD & " / "
            Next WX

            ' No legal play means the side passes or exchanges, and the turn goes to the other
            ' player.
            If PlayNum = 0 Then

                NumLets = 0
                Pass += 1
                ' The fourth pass ends the game with FinishGame(False), and the rest of the turn
                ' setup is skipped.
                If Pass >= 4 Then

                    butPlay.Enabled = False
                    FinishGame(False)
                    Exit Sub

                End If

                ' Tiles can only be exchanged while the bag still has tiles, so with TilesLeft at
                ' zero the move is reported as a pass.
                If TilesLeft = 0 Then

                    If Player = 1 Then
                        MsgBox(Name1 & " passed.")
                    Else
                        MsgBox(Name2 & " passed.")
                    End If

                Else

                    If Player = 1 Then
                        MsgBox(Name1 & " exchanged letters.")
                    Else
                        MsgBox(Name2 & " exchanged letters.")
                    End If

                    CompExchange()
                    ' Column 2 of Scores for this player is zeroed after an exchange, and the
                    ' score display is refreshed.
                    Scores(Player, 2) = 0
                    UpdateScores()

                End If
                ' Player is always 1 or 2, so 3 - Player swaps them: 1 becomes 2 and 2 becomes 1.
                Player = 3 - Player
                ChangeColor()
                Changed = True
                Timer1.Enabled = True

                butPlay.Enabled = True
                butPass.Enabled = False
                butTakeBack.Enabled = False
                butExchange.Enabled = False
                butShuffle.Enabled = False
                butPlus2.Enabled = True
                butPlus8.Enabled = True
                butMinus2.Enabled = True
                butMinus8.Enabled = True

                DrawRack(True)
                PressEnter()
                Exit Sub

            End If

            ' SelectPlay picks one of the surviving plays and Play commits it; if that play ends
            ' the game, the buttons are left as they are.
            SelectPlay()
            Play()
            If GameOver Then Exit Sub

            butPlay.Enabled = True
            butPass.Enabled = False
            butTakeBack.Enabled = False
            butExchange.Enabled = False
            butShuffle.Enabled = False
            butPlus2.Enabled = True
            butPlus8.Enabled = True
            butMinus2.Enabled = True
            butMinus8.Enabled = True

            Exit Sub

        End If

        ' At Levels 1 to 4 player 2 is the computer, so this branch searches for its move instead
        ' of waiting for input.
        If Player = 2 And Level >= 1 And Level <= 4 Then

            DisableSugs()
            butPlay.Enabled = False
            butPass.Enabled = False
            butTakeBack.Enabled = False
            butExchange.Enabled = False
            butShuffle.Enabled = False
            butPlus2.Enabled = False
            butPlus8.Enabled = False
            butMinus2.Enabled = False
            butMinus8.Enabled = False

            ' Player is briefly set to 1 so that DrawRack shows the person's rack, then restored
            ' so the search runs for player 2.
            Player = 1
            DrawRack(True)
            Player = 2

            PlayNum = 0
            AllPossible()
            PlayNum = 0

            PleaseWait("")
            CheckWholeWordsHorVer()
            If Turn <> 1 Then
                CheckCrossVert()
                CheckCrossHor()
            End If

            If PlayNum = 0 Then

                NumLets = 0
                Pass += 1
                If Pass >= 4 Then

                    FinishGame(False)
                    Exit Sub

                End If

                If TilesLeft = 0 Then

                    MsgBox(Name2 & " passed.")

                Else

                    MsgBox(Name2 & " exchanged letters.")
                    CompExchange()

                End If
                ' The turn passes back to player 1 and the human controls are enabled, with the
                ' Play button off until tiles are placed.
                Player = 3 - Player
                ChangeColor()
                Changed = True

                ' Turn 1 means the person now makes the opening move, which must lie on a
                ' long-radius line.
                If Turn = 1 Then MsgBox("The first turn must be on the long radius.")

                DrawYellow = True
                Timer1.Enabled = True

                pnlRack.Enabled = True
                butPlay.Enabled = False
                butPass.Enabled = True
                butTakeBack.Enabled = False
                butExchange.Enabled = True
                butShuffle.Enabled = True
                butPlus2.Enabled = True
                butPlus8.Enabled = True
                butMinus2.Enabled = True
                butMinus8.Enabled = True

                If Suggestions = True Then

                    TFind.Enabled = True

                Else

                    TFind.Enabled = False

                End If

                DrawRack(True)
                Exit Sub

            End If

            SelectPlay()
            ' The board view rotates to the chosen play's column, moved onto an odd column because
            ' long spokes are drawn only on odd columns; for example COL 4 becomes 5, and COL 80
            ' becomes 81, which wraps to 1.
            StartCol = Plays2(PlayI).COL
            If StartCol Mod 2 <> 1 Then
                StartCol = StartCol + 1
                If StartCol > 80 Then StartCol = StartCol - 80
            End If
            ' A zero column and row match no board cell, so the drawing code shows no cursor
            ' rings.
            CurCol = 0
            CurRow = 0
            Play()
            If GameOver Then Exit Sub

            ' After the computer's move the controls are set for the person's turn.
            butPlay.Enabled = False
            butPass.Enabled = True
            butTakeBack.Enabled = False
            butExchange.Enabled = True
            butShuffle.Enabled = True
            butPlus2.Enabled = True
            butPlus8.Enabled = True
            butMinus2.Enabled = True
            butMinus8.Enabled = True

            Exit Sub

        End If

        ' This part runs only for a person's turn; on the first turn they are told where the
        ' opening word must go.
        If Turn = 1 Then
            MsgBox("The first turn must be on the long radius.")
            Timer1.Enabled = True
        End If

        ' Levels of 6 and above give no human controls here.
        If Level >= 6 Then Exit Sub

        ' With two people at one screen, the player whose turn it is gets a prompt before the rack
        ' is shown.
        If Level < 1 Then

            If Player = 1 Then
                MsgBox(Name1 & ", it's your turn.")
            End If

            If Player = 2 Then
                MsgBox(Name2 & ", it's your turn.")
            End If

            DrawYellow = True
            Timer1.Enabled = True

        End If

        ' The suggestion tool is available only when Suggestions is on; the rack and the pass,
        ' exchange and shuffle buttons are enabled, and Play stays off until tiles are placed.
        DisableSugs()

        If Suggestions = True Then

            TFind.Enabled = True

        Else

            TFind.Enabled = False

        End If

        pnlRack.Enabled = True
        butPlay.Enabled = False
        butPass.Enabled = True
        butTakeBack.Enabled = False
        butExchange.Enabled = True
        butShuffle.Enabled = True

        DrawRack(True)

    End Sub

    ''' <summary>
    ''' Always returns False, whatever the board holds.
    ''' </summary>
    Private Function GameOverCheck() As Boolean

        Return False

    End Function

#Region " Make Board "

    ''' <summary>
    ''' Fills the 11 rows and 80 columns of Board from the ring arrays C1 to C11, one array per row;
    ''' X runs only from 1 to 11, and each row is a full copy of its array.
    ''' </summary>
    Public Sub MakeBoard()

        Dim X As Integer, Y As Integer

        For X = 1 To 11

            Select Case X

                Case 0

                    For Y = 1 To 80

                        Board(X, Y).LETT = ""
                        Board(X, Y).VAL = "NO"
                        Board(X, Y).PTS = 0
                        Board(X, Y).USED = False
                        Board(X, Y).PLAYER = 0

                    Next Y

                Case 12

                    For Y = 1 To 80

                        Board(X, Y).LETT = ""
                        Board(X, Y).VAL = "NO"
                        Board(X, Y).PTS = 0
                        Board(X, Y).USED = False
                        Board(X, Y).PLAYER = 0

                    Next Y

                Case 1

                    For Y = 1 To 80

                        Board(X, Y) = C1(Y)

                    Next Y

                Case 2

                    For Y = 1 To 80

                        Board(X, Y) = C2(Y)

                    Next Y

                Case 3

                    For Y = 1 To 80

                        Board(X, Y) = C3(Y)

                    Next Y

                Case 4

                    For Y = 1 To 80

                        Board(X, Y) = C4(Y)

                    Next Y

                Case 5

                    For Y = 1 To 80

                        Board(X, Y) = C5(Y)

                    Next Y

                Case 6

                    For Y = 1 To 80

                        Board(X, Y) = C6(Y)

                    Next Y

                Case 7

                    For Y = 1 To 80

                        Board(X, Y) = C7(Y)

                    Next Y

                Case 8

                    For Y = 1 To 80

                        Board(X, Y) = C8(Y)

                    Next Y

                Case 9

                    For Y = 1 To 80

                        Board(X, Y) = C9(Y)

                    Next Y

                Case 10

                    For Y = 1 To 80

                        Board(X, Y) = C10(Y)

                    Next Y

                Case 11

                    For Y = 1 To 80

                        Board(X, Y) = C11(Y)

                    Next Y

            End Select

        Next X

    End Sub

#End Region

    ''' <summary>
    ''' Paints Board onto pnlBoard around a centre at (30, 30), with ring Row at radius 35 * Row and
    ''' column steps of 4.5 degrees (360 / 80). Redraw decides whether the background, rings and
    ''' spokes are drawn first.
    ''' </summary>
    Public Sub DrawBoardOld(ByVal Redraw As Boolean)

        ' A new Graphics is taken from the panel each call, and the previous one is disposed of
        ' first so they do not pile up.
        If GraphOb1 IsNot Nothing Then GraphOb1.Dispose()
        GraphOb1 = pnlBoard.CreateGraphics

        Wid = 26 : Ht = 26

        If Redraw = True Then

            ' Clears a 450-pixel square and draws rings whose radii run from 385 down to 35 in
            ' steps of 35, all centred on (30, 30); for example -355 plus 385 gives 30.
            Rect1.X = 0
            Rect1.Y = 0
            Rect1.Width = 450
            Rect1.Height = 450
            GraphOb1.FillRectangle(Brushes.White, Rect1)
            GraphOb1.DrawArc(Pens.Black, -355, -355, 770, 770, 0, 360)
            GraphOb1.DrawArc(Pens.Black, -320, -320, 700, 700, 0, 360)
            GraphOb1.DrawArc(Pens.Black, -285, -285, 630, 630, 0, 360)
            GraphOb1.DrawArc(Pens.Black, -250, -250, 560, 560, 0, 360)
            GraphOb1.DrawArc(Pens.Black, -215, -215, 490, 490, 0, 360)
            GraphOb1.DrawArc(Pens.Black, -180, -180, 420, 420, 0, 360)
            GraphOb1.DrawArc(Pens.Black, -145, -145, 350, 350, 0, 360)
            GraphOb1.DrawArc(Pens.Black, -110, -110, 280, 280, 0, 360)
            GraphOb1.DrawArc(Pens.Black, -75, -75, 210, 210, 0, 360)
            GraphOb1.DrawArc(Pens.Black, -40, -40, 140, 140, 0, 360)
            GraphOb1.DrawArc(Pens.Black, -5, -5, 70, 70, 0, 360)

            SinAngle = Math.Sin(Angle * 3.141592 / 180)
            CosAngle = Math.Cos(Angle * 3.141592 / 180)
            ' Spokes start at StartCol on 90 degrees, which points straight down because screen y
            ' grows downward, and each later column turns 4.5 degrees less.
            Col = StartCol
            Ct = 1 : Angle = 90

            Do

                SinAngle = Math.Sin(Angle * 3.141592 / 180)
                CosAngle = Math.Cos(Angle * 3.141592 / 180)

                'Long radius

                If (Col - 1) Mod 2 = 0 Then

                    ' Odd columns get a spoke from radius 210 outward. Columns one more than a
                    ' multiple of 4, 8 or 16 also get spokes starting at 140, 70 and 35, so the
                    ' inner rings are divided more coarsely.
                    RowD = 210
                    XX = CInt(30 + Int(RowD * CosAngle))
                    YY = CInt(30 + Int(RowD * SinAngle))
                    RowD = 385
                    XX2 = CInt(30 + Int(RowD * CosAngle))
                    YY2 = CInt(30 + Int(RowD * SinAngle))
                    GraphOb1.DrawLine(Pens.Black, XX, YY, XX2, YY2)

                End If

                If (Col - 1) Mod 4 = 0 Then

                    RowD = 140
                    XX = CInt(30 + Int(RowD * CosAngle))
                    YY = CInt(30 + Int(RowD * SinAngle))
                    RowD = 385
                    XX2 = CInt(30 + Int(RowD * CosAngle))
                    YY2 = CInt(30 + Int(RowD * SinAngle))
                    GraphOb1.DrawLine(Pens.Black, XX, YY, XX2, YY2)

                End If

                If (Col - 1) Mod 8 = 0 Then

                    RowD = 70
                    XX = CInt(30 + Int(RowD * CosAngle))
                    YY = CInt(30 + Int(RowD * SinAngle))
                    RowD = 385
                    XX2 = CInt(30 + Int(RowD * CosAngle))
                    YY2 = CInt(30 + Int(RowD * SinAngle))
                    GraphOb1.DrawLine(Pens.Black, XX, YY, XX2, YY2)

                End If

                If (Col - 1) Mod 16 = 0 Then

                    RowD = 35
                    XX = CInt(30 + Int(RowD * CosAngle))
                    YY = CInt(30 + Int(RowD * SinAngle))
                    RowD = 385
                    XX2 = CInt(30 + Int(RowD * CosAngle))
                    YY2 = CInt(30 + Int(RowD * SinAngle))
                    GraphOb1.DrawLine(Pens.Black, XX, YY, XX2, YY2)

                End If

                ' Ct stops the loop after exactly 80 columns, while Col wraps from 80 back to 1 so
                ' every column is visited once, whatever StartCol is.
                Ct += 1

                Angle = Angle - 4.5
                Col += 1
                If Ct > 80 Then Exit Do
                If Col > 80 Then Col = 1

            Loop

        End If

        Col = StartCol

        Ct = 1 : Angle = 90

        ' The brush is chosen by tile state: a placed tile is light green, and an empty cell takes
        ' its colour from its bonus code in VAL.
        Dim BrushC As Brush = Brushes.LightGreen ' Tile
        Dim BrushB As Brush = Brushes.LightGray ' NO
        Dim BrushT As Brush = Brushes.LightBlue ' DL
        Dim BrushA As Brush = Brushes.LightSkyBlue ' TL
        Dim BrushD As Brush = Brushes.Pink ' DW
        Dim BrushE As Brush = Brushes.Red ' TW

        Do
            SinAngle = Math.Sin(Angle * 3.141592 / 180)
            CosAngle = Math.Cos(Angle * 3.141592 / 180)

            ' Each cell is a 26 by 26 circle centred on its ring point.
            Rect1.Width = Wid : Rect1.Height = Ht
            Dim Row As Integer

            For Row = 1 To 11

                ' An empty-string letter means the cell does not exist and nothing is drawn; a
                ' single space means an empty cell, which gets its circle but no text.
                If Board(Row, Col).LETT <> "" Then

                    ' For example, Row 3 on column StartCol gives RowD 105 at 90 degrees, so the
                    ' circle's corner is at about (30 - 13, 30 + 105 - 13) = (17, 122).
                    RowD = 35 * Row

                    Rect1.X = CInt(30 + Int(RowD * CosAngle) - 13)
                    Rect1.Y = CInt(30 + Int(RowD * SinAngle) - 13)
                    XX = CInt(30 + Int(RowD * CosAngle) - 10)
                    YY = CInt(30 + Int(RowD * SinAngle) - 10)
                    XX2 = CInt(30 + Int(RowD * CosAngle))
                    YY2 = CInt(30 + Int(RowD * SinAngle))

                    If Board(Row, Col).USED = True Then

                        GraphOb1.FillEllipse(BrushC, Rect1)

                    Else

                        Select Case Board(Row, Col).VAL
                            Case "NO"
                                GraphOb1.FillEllipse(BrushB, Rect1)
                            Case "DL"
                                GraphOb1.FillEllipse(BrushT, Rect1)
                            Case "TL"
                                GraphOb1.FillEllipse(BrushA, Rect1)
                            Case "DW"
                                GraphOb1.FillEllipse(BrushD, Rect1)
                            Case "TW"
                                GraphOb1.FillEllipse(BrushE, Rect1)
                        End Select

                    End If

                    GraphOb1.DrawEllipse(Pens.Black, Rect1)
                    ' The cell under the cursor gets two extra rings, 22 and 24 pixels across.
                    If Col = CurCol And CurRow = Row Then
                        XX3 = CInt(30 + Int(RowD * CosAngle) - 11)
                        YY3 = CInt(30 + Int(RowD * SinAngle) - 11)
                        GraphOb1.DrawEllipse(Pens.Black, XX3, YY3, 22, 22)
                        XX3 = CInt(30 + Int(RowD * CosAngle) - 12)
                        YY3 = CInt(30 + Int(RowD * SinAngle) - 12)
                        GraphOb1.DrawEllipse(Pens.Black, XX3, YY3, 24, 24)
                    End If

                    ' The letter is drawn 10 pixels up and left of the centre, and its point value
                    ' at the centre.
                    If Board(Row, Col).LETT <> " " Then
                        GraphOb1.DrawString(Board(Row, Col).LETT, Font1, Brushes.Black, XX, YY)
                        GraphOb1.DrawString(Board(Row, Col).PTS.ToString, Font2, Brushes.Black, XX2, YY2)
                    End If

                End If

            Next Row

            ' The same wrap and count rules as the spoke loop keep the tile pass to 80 columns
            ' starting at StartCol.
            Ct += 1

            Angle = Angle - 4.5
            Col += 1

            If Ct > 80 Then Exit Do
            If Col > 80 Then Col = 1

        Loop

    End Sub

End Class
