' Handles mouse and menu input for a board of 11 concentric rings, each split into 80 angular
' columns around a centre at (380,15), with 35 pixels between rings. A board click finds the ring
' and column, snaps to the nearest real square and sets StartDirection. Rack clicks then either
' swap two rack tiles (direction 0) or drop a tile on the board and move on to the next empty
' square: around the ring (direction 1) or outward (direction 2). Every handler works through
' shared form fields such as Board, PlayerTiles, CurRow, CurCol, StartDirection, NumLets and Lets,
' so tiles can only be placed after a board click has set them. Other handlers rotate the view,
' pass play actions on, animate a ring of lights and show information boxes.
Imports System.Math
Imports System.Drawing.Drawing2D
Imports System.Console


Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Same rack logic as pnlRack_MouseClick, but without the check that a game has started.
    ''' </summary>
    Private Sub picRack_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        Dim Inc As Integer
        Dim Row As Integer

        NewLet = 1
        ' Each rack slot is 36 pixels wide and starts at x=10. For example, e.X=100 gives
        ' Int(90/36)=2, which is slot 3. Clicks outside the seven slots match no case and leave
        ' NewLet at 1.
        Select Case Int((e.X - 10) / 36)
            Case 0
                NewLet = 1
            Case 1
                NewLet = 2
            Case 2
                NewLet = 3
            Case 3
                NewLet = 4
            Case 4
                NewLet = 5
            Case 5
                NewLet = 6
            Case 6
                NewLet = 7
        End Select

        ' Direction 0 rearranges the rack. The first click stores the slot in CurLet, and the
        ' second click swaps letter and points between the two slots. CurLet then goes back to 0.
        If StartDirection = 0 Then
            LetIn = False
            If CurLet = 0 Then LetIn = True
            If LetIn = True Then
                CurLet = NewLet
                DrawRack(True)
            Else
                String1 = PlayerTiles(Player, CurLet).LETT
                I = PlayerTiles(Player, CurLet).PTS
                PlayerTiles(Player, CurLet).LETT = PlayerTiles(Player, NewLet).LETT
                PlayerTiles(Player, CurLet).PTS = PlayerTiles(Player, NewLet).PTS
                PlayerTiles(Player, NewLet).LETT = String1
                PlayerTiles(Player, NewLet).PTS = I
                CurLet = 0
                DrawRack(True)
            End If
        End If

        ' Direction 1 places tiles along the current ring. CurCol = 0 means no empty square is
        ' left, and the guard stops further placements.
        If StartDirection = 1 And CurCol <> 0 Then
            If PlayerTiles(Player, NewLet).LETT = " " Then Exit Sub
            NumLets += 1
            ' Lets records each placed square in order, one row per tile. NumLets is reset on each
            ' board click.
            Lets(NumLets, 1) = CurRow
            Lets(NumLets, 2) = CurCol
            I = NewLet
            Board(CurRow, CurCol).PTS = PlayerTiles(Player, I).PTS
            Board(CurRow, CurCol).LETT = PlayerTiles(Player, I).LETT
            PlayerTiles(Player, I).LETT = " "
            PlayerTiles(Player, I).PTS = 0
            ' CurScore is cleared and the score drawn before CalcScore runs, so the display never
            ' shows a stale total. It is drawn again once the new total is known.
            CurScore = 0
            DrawScore()
            CalcScore()
            DrawScore()
            DrawRack(True)
            DrawBoard(False)
            butPlay.Enabled = True
            butPass.Enabled = False
            butTakeBack.Enabled = True
            butExchange.Enabled = False
            butShuffle.Enabled = False
            CurLet = 0
            ' Inc is the column spacing of real squares on each ring. It halves outward, so ring 1
            ' steps 16 columns at a time and ring 11 steps 1.
            Select Case CurRow
                Case 1
                    Inc = 16
                Case 2
                    Inc = 8
                Case 3
                    Inc = 4
                Case 4
                    Inc = 4
                Case 5
                    Inc = 4
                Case 6
                    Inc = 2
                Case 7
                    Inc = 2
                Case 8
                    Inc = 2
                Case 9
                    Inc = 2
                Case 10
                    Inc = 2
                Case 11
                    Inc = 1
            End Select
            ' Counts the empty squares (" ") on this ring. Cells holding "" are not squares and
            ' are not counted.
            Ct = 0
            For Row = 1 To 80
                If Board(CurRow, Row).LETT = " " Then Ct += 1
            Next Row
            ' With two or more empty squares counted, CurCol steps by Inc and wraps past 80, until
            ' it lands on an empty square. For example, ring 2 at column 76 steps to 84, which
            ' wraps to 4.
            If Ct > 1 Then
                CurCol = CurCol + Inc
                If CurCol > 80 Then CurCol = CurCol - 80
                Do Until (Board(CurRow, CurCol).LETT = " ") Or (Ct > 85)
                    CurCol = CurCol + Inc
                    If CurCol > 80 Then CurCol = CurCol - 80
                Loop
            Else
                ' With one empty square or none left on the ring, CurCol becomes 0 and ends
                ' placement in this direction.
                CurCol = 0
            End If
            DrawBoard(False)
        End If

        ' Direction 2 places tiles outward along one column, from the current ring toward ring 11.
        If StartDirection = 2 And CurRow <> 0 Then
            If PlayerTiles(Player, NewLet).LETT = " " Then Exit Sub
            NumLets += 1
            Lets(NumLets, 1) = CurRow
            Lets(NumLets, 2) = CurCol
            I = NewLet
            Board(CurRow, CurCol).PTS = PlayerTiles(Player, I).PTS
            Board(CurRow, CurCol).LETT = PlayerTiles(Player, I).LETT
            PlayerTiles(Player, I).LETT = " "
            PlayerTiles(Player, I).PTS = 0
            CurScore = 0
            DrawScore()
            CalcScore()
            DrawScore()
            CurLet = 0
            DrawRack(True)
            DrawBoard(False)
            butPlay.Enabled = True
            butPass.Enabled = False
            butTakeBack.Enabled = True
            butExchange.Enabled = False
            butShuffle.Enabled = False
            Ct = 0
            ' Counts the empty squares from the current ring out to ring 11 in this column. The
            ' tile just placed is no longer empty, so it is not counted.
            For Row = CurRow To 11
                If Board(Row, CurCol).LETT = " " Then Ct += 1
            Next Row
            ' Moves outward past filled or non-square cells to the next empty cell. For example,
            ' from ring 3 with ring 4 filled and ring 5 empty, CurRow becomes 5. Otherwise CurRow
            ' = 0 ends placement.
            If Ct >= 1 Then
                CurRow = CurRow + 1
                Do Until Board(CurRow, CurCol).LETT = " "
                    CurRow = CurRow + 1
                Loop
            Else
                CurRow = 0
            End If
            DrawBoard(False)
        End If

    End Sub

    ''' <summary>
    ''' StartCol rotates the drawn board. It stays in the range 1–80, so 79 + 2 = 81 wraps to 1.
    ''' </summary>
    Private Sub butPlus2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPlus2.Click

        StartCol = StartCol + 2
        If StartCol > 80 Then StartCol = StartCol - 80
        DrawBoard(True)
    End Sub

    Private Sub butPlus8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPlus8.Click

        StartCol = StartCol + 8
        If StartCol > 80 Then StartCol = StartCol - 80
        DrawBoard(True)
    End Sub

    Private Sub butMinus2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butMinus2.Click

        ' Wraps below 1 by adding 80. For example, StartCol 1 − 8 = −7 becomes 73.
        StartCol = StartCol - 2
        If StartCol < 1 Then StartCol = 80 + StartCol
        DrawBoard(True)
    End Sub

    Private Sub butMinus8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butMinus8.Click

        StartCol = StartCol - 8
        If StartCol < 1 Then StartCol = 80 + StartCol
        DrawBoard(True)
    End Sub

    Private Sub butShuffle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butShuffle.Click

        Shuffle()
    End Sub

    Private Sub butTakeBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butTakeBack.Click

        TakeBack(True, True)
    End Sub

    Private Sub butPlay_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPlay.Click

        ' At Level 5 the play button calls PlayerPlay for the current player; any other level
        ' calls Play. Board clicks are ignored at Level 5.
        If Level = 5 Then
            PlayerPlay(Player)
        Else
            Play()
        End If
    End Sub

    Private Sub butExchange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butExchange.Click

        ExchangeLetters()
    End Sub

    Private Sub butPass_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPass.Click

        PassTurn()
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick

        ' A new random interval (50–299 ms) and a new colour are chosen only when the sweep passes
        ' ring 0. Values 1 to 5 each pick a brush; otherwise BrushLT keeps its previous brush.
        If Rad = 0 Then
            Timer2.Interval = Convert.ToInt32(50 + Int(250 * Rnd()))
            I = Convert.ToInt32(5 * Rnd() + 1)
            If I = 1 Then BrushLT = Brushes.Blue
            If I = 2 Then BrushLT = Brushes.Purple
            If I = 3 Then BrushLT = Brushes.Red
            If I = 4 Then BrushLT = Brushes.DarkOrange
            If I = 5 Then BrushLT = Brushes.Green
        End If

        ' The previous Graphics is disposed before a new one is created, so each tick holds only
        ' one.
        If GraphOb1 IsNot Nothing Then GraphOb1.Dispose()
        GraphOb1 = pnlBoard.CreateGraphics
        OffsetX = 380 : OffsetY = 15
        PicWid = 760 : PicHt = 430
        Wid = 26 : Ht = 26

        '       Draw background light (white)
        Col = StartCol
        Ct = 1
        ' Starts at 92.25°, half of the 4.5° column step past straight down. Eighty steps of 4.5°
        ' cover the full circle, so the dots fall halfway between column directions.
        Angle = 92.25
        Do
            SinAngle = Math.Sin(Angle * 3.141592 / 180)
            CosAngle = Cos(Angle * 3.141592 / 180)
            ' Adding 17 (about half of 35) puts the dot ring midway between ring Rad and ring Rad
            ' + 1.
            RowD = Rad * 35 + 17
            XX2 = Convert.ToInt32(OffsetX + Int(RowD * CosAngle))
            YY2 = Convert.ToInt32(OffsetY + Int(RowD * SinAngle))
            ' The first pass paints white over the dots at the old radius before Rad moves on,
            ' which erases the previous frame.
            GraphOb1.FillRectangle(Brushes.White, XX2 - 1, YY2 - 1, 2, 2)
            Ct += 1
            Angle = Angle - 4.5
        Loop Until Ct > 80

        ' Rad bounces between 0 and 11. Reaching 12 turns it back to 10 going inward, and reaching
        ' −1 turns it back to 1 going outward.
        Rad = Rad + RadDir
        If Rad > 11 Then RadDir = -1 : Rad = 10
        If Rad < 0 Then RadDir = 1 : Rad = 1

        '       Draw active light (random color)
        Col = StartCol
        Ct = 1
        Angle = 92.25
        Do
            SinAngle = Math.Sin(Angle * 3.141592 / 180)
            CosAngle = Cos(Angle * 3.141592 / 180)
            RowD = Rad * 35 + 17
            XX2 = Convert.ToInt32(OffsetX + Int(RowD * CosAngle))
            YY2 = Convert.ToInt32(OffsetY + Int(RowD * SinAngle))
            GraphOb1.FillRectangle(BrushLT, XX2 - 1, YY2 - 1, 2, 2)
            Ct += 1
            Angle = Angle - 4.5
        Loop Until Ct > 80

    End Sub

    Private Sub TwoLetterTSMI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TwoLetterTSMI.Click

        String1 = ""
        String1 = "AA AB AD AE AG AH AI AL AM AN AR AS AT AW AX AY" & vbCrLf &
                 "BA BE BI BO BY" & vbCrLf &
                 "DE DO" & vbCrLf &
                 "ED EF EH EL EM EN ER ES ET EX" & vbCrLf &
                 "FA FE" & vbCrLf &
                 "GO" & vbCrLf &
                 "HA HE HI HM HO" & vbCrLf &
                 "ID IF IN IS IT" & vbCrLf &
                 "JO" & vbCrLf &
                 "KA KI" & vbCrLf &
                 "LA LI LO" & vbCrLf &
                 "MA ME MI MM MO MU MY" & vbCrLf &
                 "NA NE NO NU" & vbCrLf &
                 "OD OE OF OH OI OM ON OP OR OS OW OX OY" & vbCrLf &
                 "PA PE PI" & vbCrLf &
                 "QI" & vbCrLf &
                 "RE" & vbCrLf &
                 "SH SI SO" & vbCrLf &
                 "TA TI TO" & vbCrLf &
                 "UH UM UN UP US UT" & vbCrLf &
                 "WE WO" & vbCrLf &
                 "XI XU" & vbCrLf &
                 "YA YE YO" & vbCrLf &
                 "ZA"
        MsgBox(String1, , "2-Letter Words (English)")
        ' Once a game has started, Timer1 is switched back on after the dialog closes.
        If Started Then Timer1.Enabled = True
    End Sub

    Private Sub InstructionsTSMI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InstructionsTSMI.Click
        Instruct.Show()
    End Sub

    Private Sub LettersTSMI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LettersTSMI.Click

        Dim I As Integer
        If Not Started Then Exit Sub
        String1 = ""

        ' For each of the 26 letters, the letter is appended once for each copy in TilesUsed and
        ' in both players' racks, then a space. For example, two E's in TilesUsed and one E on
        ' rack 1 give "EEE".
        For I = 0 To 25
            String2 = AlphaCharsX(I)
            ' TilesUsed is read from index 0, while rack slots are numbered 1 to 7.
            For J As Integer = 0 To TilesUsed.Length - 1
                If String2 = TilesUsed(J) Then
                    String1 = String1 & String2
                End If
            Next
            For J As Integer = 1 To 7
                If String2 = PlayerTiles(1, J).LETT Then
                    String1 = String1 & String2
                End If
            Next J
            For J As Integer = 1 To 7
                If String2 = PlayerTiles(2, J).LETT Then
                    String1 = String1 & String2
                End If
            Next J
            String1 = String1 & " "
        Next I

        MsgBox(String1, , "Letters not yet played")
        If Started Then Timer1.Enabled = True
    End Sub

    Private Sub OnOffTSMI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Turning the lights on restarts the sweep at ring 1 moving outward. Turning them off only
        ' stops Timer2, so the last dots stay drawn.
        LightsOn = Not LightsOn
        If LightsOn = True Then
            Timer2.Enabled = True
            RadDir = 1 : Rad = 1
        End If
        If LightsOn = False Then Timer2.Enabled = False
        If Started Then Timer1.Enabled = True
    End Sub

    Private Sub LightsTSMI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Started Then Timer1.Enabled = True
    End Sub

    Private Sub LinesTSMI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If Started Then Timer1.Enabled = True
    End Sub

    Private Sub ThickTSMI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        ' Flips the ThickLines setting; this handler does not redraw the board.
        ThickLines = Not ThickLines
        If Started Then Timer1.Enabled = True
    End Sub

    Private Sub pnlBoard_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlBoard.MouseClick

        Dim Inc As Integer
        Dim TempCol As Integer
        Dim TempRow As Integer

        '       User clicked on the board.

        If Not Started Then
            Menu1.Show()
            Hide()
            Exit Sub
        End If

        If GameOver Then Exit Sub
        If Level = 5 Then Exit Sub

        '       Determine row
        Row1 = Convert.ToInt32(Int(Math.Sqrt((e.Y - 15) ^ 2 + (e.X - 380) ^ 2) / 35.0 + 0.5))
        If Row1 < 1 Then Row1 = 1
        If Row1 > 11 Then Row1 = 11

        '       Determine column
        If e.Y <= 15 Then
            If e.X < 380 Then
                Angle = -90
            Else
                Angle = 90
            End If
        Else
            Angle = System.Math.Atan((e.X - 380) / (e.Y - 15)) * 180 / Math.PI
        End If

        Select Case Row1
            Case 1
                Inc = 16
            Case 2
                Inc = 8
            Case 3
                Inc = 4
            Case 4
                Inc = 4
            Case 5
                Inc = 4
            Case 6
                Inc = 2
            Case 7
                Inc = 2
            Case 8
                Inc = 2
            Case 9
                Inc = 2
            Case 10
                Inc = 2
            Case 11
                Inc = 1
        End Select

        '       Convert to nearest column
        Col1 = Convert.ToInt32(StartCol + Int(Angle / 4.5 + 0.5))
        If Col1 < 1 Then Col1 = Col1 + 80
        If Col1 > 80 Then Col1 = Col1 - 80
        FCol = Col1
        ' Scans backward (FCol) and forward (LCol) to the nearest cells that are real squares,
        ' wrapping at 1 and 80. This assumes the ring holds at least one square.
        Do While Board(Row1, FCol).LETT = ""
            FCol = FCol - 1
            If FCol < 1 Then FCol = FCol + 80
        Loop
        LCol = Col1
        Do While Board(Row1, LCol).LETT = ""
            LCol = LCol + 1
            If LCol > 80 Then LCol = LCol - 80
        Loop
        ' Unwraps so that LCol and Col1 are not below FCol, then picks the closer side, with ties
        ' going to FCol. For example, FCol 75, LCol 3 (becoming 83) and Col1 78 give distances 3
        ' and 5, so 75 is picked.
        If FCol > LCol Then LCol = LCol + 80
        If FCol > Col1 Then Col1 = Col1 + 80
        If Math.Abs(FCol - Col1) > Math.Abs(LCol - Col1) Then
            Col1 = LCol
        Else
            Col1 = FCol
        End If
        If Col1 < 1 Then Col1 = Col1 + 80
        If Col1 > 80 Then Col1 = Col1 - 80

        '       Turn 1 only plays in column 1
        If Turn = 1 Then Col1 = 1

        If Not Board(Row1, Col1).USED Then
            ' The clicked square is saved and restored around TakeBack, so any tiles already
            ' placed this turn are returned first without losing the new position.
            TempRow = Row1 : TempCol = Col1
            If butTakeBack.Enabled = True Then TakeBack(1, 1)
            Row1 = TempRow : Col1 = TempCol
            LastCurCol = CurCol
            LastCurRow = CurRow
            CurRow = Row1 : CurCol = Col1
            ' A new square starts in direction 1, or direction 2 on turn 1. Clicking the same
            ' square again cycles 1 → 2 → 0 → 1; on turn 1 it cycles 2 → 0 → 2.
            If CurCol <> LastCurCol Or CurRow <> LastCurRow Then
                StartDirection = 1
                If Turn = 1 Then StartDirection = 2
            End If
            If CurCol = LastCurCol And CurRow = LastCurRow Then
                StartDirection = StartDirection + 1
                If Turn = 1 And StartDirection = 1 Then StartDirection = 2
                If StartDirection > 2 Then StartDirection = 0
            End If
            ' Starting a new square clears the count of tiles placed in this direction.
            NumLets = 0
            DrawBoard(False)
        End If

    End Sub 'CLICKED ON BOARD

    Private Sub pnlRack_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlRack.MouseClick

        Dim Inc As Integer
        Dim Row As Integer

        ' Does nothing until a game has started; otherwise it runs the same rack logic as
        ' picRack_MouseClick.
        If Not Started Then Exit Sub
        NewLet = 1
        ' Maps the click to one of seven 36-pixel slots starting at x=10. Misses fall back to slot
        ' 1.
        Select Case Int((e.X - 10) / 36)
            Case 0
                NewLet = 1
            Case 1
                NewLet = 2
            Case 2
                NewLet = 3
            Case 3
                NewLet = 4
            Case 4
                NewLet = 5
            Case 5
                NewLet = 6
            Case 6
                NewLet = 7
        End Select

        ' In direction 0, the first click selects a slot and the second click swaps the two tiles.
        If StartDirection = 0 Then
            LetIn = False
            If CurLet = 0 Then LetIn = True
            If LetIn = True Then
                CurLet = NewLet
                DrawRack(True)
            Else
                String1 = PlayerTiles(Player, CurLet).LETT
                I = PlayerTiles(Player, CurLet).PTS
                PlayerTiles(Player, CurLet).LETT = PlayerTiles(Player, NewLet).LETT
                PlayerTiles(Player, CurLet).PTS = PlayerTiles(Player, NewLet).PTS
                PlayerTiles(Player, NewLet).LETT = String1
                PlayerTiles(Player, NewLet).PTS = I
                CurLet = 0
                DrawRack(True)
            End If
        End If

        ' Tiles are placed along the ring until CurCol reaches 0. An empty rack slot is ignored.
        If StartDirection = 1 And CurCol <> 0 Then
            If PlayerTiles(Player, NewLet).LETT = " " Then Exit Sub
            NumLets += 1
            Lets(NumLets, 1) = CurRow
            Lets(NumLets, 2) = CurCol
            I = NewLet
            Board(CurRow, CurCol).PTS = PlayerTiles(Player, I).PTS
            Board(CurRow, CurCol).LETT = PlayerTiles(Player, I).LETT
            PlayerTiles(Player, I).LETT = " "
            PlayerTiles(Player, I).PTS = 0
            CurScore = 0
            DrawScore()
            CalcScore()
            DrawScore()
            DrawRack(True)
            DrawBoard(False)
            butPlay.Enabled = True
            butPass.Enabled = False
            butTakeBack.Enabled = True
            butExchange.Enabled = False
            butShuffle.Enabled = False
            CurLet = 0
            Select Case CurRow
                Case 1
                    Inc = 16
                Case 2
                    Inc = 8
                Case 3
                    Inc = 4
                Case 4
                    Inc = 4
                Case 5
                    Inc = 4
                Case 6
                    Inc = 2
                Case 7
                    Inc = 2
                Case 8
                    Inc = 2
                Case 9
                    Inc = 2
                Case 10
                    Inc = 2
                Case 11
                    Inc = 1
            End Select
            ' The next square is searched for only while at least two empty squares remain on the
            ' ring, stepping by Inc with wraparound.
            Ct = 0
            For Row = 1 To 80
                If Board(CurRow, Row).LETT = " " Then Ct += 1
            Next Row
            If Ct > 1 Then
                CurCol = CurCol + Inc
                If CurCol > 80 Then CurCol = CurCol - 80
                Do Until (Board(CurRow, CurCol).LETT = " ") Or (Ct > 85)
                    CurCol = CurCol + Inc
                    If CurCol > 80 Then CurCol = CurCol - 80
                Loop
            Else
                CurCol = 0
            End If
            DrawBoard(False)
        End If

        ' Tiles are placed outward in the current column until CurRow reaches 0.
        If StartDirection = 2 And CurRow <> 0 Then
            If PlayerTiles(Player, NewLet).LETT = " " Then Exit Sub
            NumLets += 1
            Lets(NumLets, 1) = CurRow
            Lets(NumLets, 2) = CurCol
            I = NewLet
            Board(CurRow, CurCol).PTS = PlayerTiles(Player, I).PTS
            Board(CurRow, CurCol).LETT = PlayerTiles(Player, I).LETT
            PlayerTiles(Player, I).LETT = " "
            PlayerTiles(Player, I).PTS = 0
            CurScore = 0
            DrawScore()
            CalcScore()
            DrawScore()
            CurLet = 0
            DrawRack(True)
            DrawBoard(False)
            butPlay.Enabled = True
            butPass.Enabled = False
            butTakeBack.Enabled = True
            butExchange.Enabled = False
            butShuffle.Enabled = False
            Ct = 0
            ' Any empty cell beyond the current ring moves CurRow outward to it; with none, CurRow
            ' becomes 0.
            For Row = CurRow To 11
                If Board(Row, CurCol).LETT = " " Then Ct += 1
            Next Row
            If Ct >= 1 Then
                CurRow = CurRow + 1
                Do Until Board(CurRow, CurCol).LETT = " "
                    CurRow = CurRow + 1
                Loop
            Else
                CurRow = 0
            End If
            DrawBoard(False)
        End If

    End Sub

    Private Sub StartTSMI_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StartTSMI.Click

        ' Returns to the start menu by showing Menu1 and hiding this form.
        Menu1.Show()
        Hide()
    End Sub

End Class
