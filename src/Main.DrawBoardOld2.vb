' Draws a round game board on pnlBoard by mapping an 80-column by 11-row grid onto polar
' coordinates. Columns become angles and rows become radii. Each call rotates the drawing so that
' column StartCol sits at 90 degrees, which is straight down on screen. When asked, it first
' paints the background, the rings, the radial spokes and a status area chosen from GameOver and
' Level. It then always paints every non-blank cell of Board, along with the cursor arrow and the
' highlighted tiles listed in Lets. The shared fields Rect1, XX/YY, Col, Ct and Angle are
' overwritten as scratch values on every call.
Partial Public Class Main
    Inherits Form

    ''' <summary>
    ''' Redraw False skips all background work, so only the cells are painted over whatever the
    ''' panel already shows.
    ''' </summary>
    Public Sub DrawBoardOld2(ByVal Redraw As Boolean)

        ' A fresh Graphics is taken from the panel on every call, and the previous one is disposed
        ' so handles do not pile up.
        If GraphOb1 IsNot Nothing Then GraphOb1.Dispose()
        GraphOb1 = pnlBoard.CreateGraphics
        ' The polar origin is near the top centre of the panel, so the lower part of the disc
        ' shows inside the 760 by 430 area. Wid and Ht give the 26-pixel cell circle.
        OffsetX = 380
        OffsetY = 15
        PicWid = 760
        PicHt = 430
        Wid = 26
        Ht = 26
        If Redraw = True Then
            Rect1.X = 0
            Rect1.Y = 0
            Rect1.Width = PicWid
            Rect1.Height = PicHt
            GraphOb1.FillRectangle(Brushes.White, Rect1)
            ' Eleven circles with radii from 385 down to 35 in steps of 35; cell row a is later
            ' centred on the circle of radius 35*a.
            GraphOb1.DrawArc(Pens.Black, OffsetX - 385, OffsetY - 385, 770, 770, 0, 360)
            GraphOb1.DrawArc(Pens.Black, OffsetX - 350, OffsetY - 350, 700, 700, 0, 360)
            GraphOb1.DrawArc(Pens.Black, OffsetX - 315, OffsetY - 315, 630, 630, 0, 360)
            GraphOb1.DrawArc(Pens.Black, OffsetX - 280, OffsetY - 280, 560, 560, 0, 360)
            GraphOb1.DrawArc(Pens.Black, OffsetX - 245, OffsetY - 245, 490, 490, 0, 360)
            GraphOb1.DrawArc(Pens.Black, OffsetX - 210, OffsetY - 210, 420, 420, 0, 360)
            GraphOb1.DrawArc(Pens.Black, OffsetX - 175, OffsetY - 175, 350, 350, 0, 360)
            GraphOb1.DrawArc(Pens.Black, OffsetX - 140, OffsetY - 140, 280, 280, 0, 360)
            GraphOb1.DrawArc(Pens.Black, OffsetX - 105, OffsetY - 105, 210, 210, 0, 360)
            GraphOb1.DrawArc(Pens.Black, OffsetX - 70, OffsetY - 70, 140, 140, 0, 360)
            GraphOb1.DrawArc(Pens.Black, OffsetX - 35, OffsetY - 35, 70, 70, 0, 360)
            SinAngle = Math.Sin((Angle * 3.141592) / (180))
            CosAngle = Math.Cos((Angle * 3.141592) / (180))
            ' The spoke pass walks the same 80 angles as the tile pass below, starting at StartCol
            ' and moving 4.5 degrees per column, so 80 steps cover 360 degrees.
            Col = StartCol
            Ct = 1
            Angle = 90
            Do
                SinAngle = Math.Sin((Angle * 3.141592) / (180))
                CosAngle = Math.Cos((Angle * 3.141592) / (180))
                ' Spokes thin out toward the centre: every 2nd column starts at ring 6, every 4th
                ' at ring 3, every 8th at ring 2 and every 16th at ring 1, all ending on the outer
                ' circle at 385.
                If (Col - 1) Mod 2 = 0 Then
                    RowD = (35 * 6)
                    XX = CInt(OffsetX + Int(RowD * CosAngle))
                    YY = CInt(OffsetY + Int(RowD * SinAngle))
                    RowD = (35 * 11)
                    XX2 = CInt(OffsetX + Int(RowD * CosAngle))
                    YY2 = CInt(OffsetY + Int(RowD * SinAngle))
                    GraphOb1.DrawLine(Pens.Black, XX, YY, XX2, YY2)
                End If
                If (Col - 1) Mod 4 = 0 Then
                    RowD = (35 * 3)
                    XX = CInt(OffsetX + Int(RowD * CosAngle))
                    YY = CInt(OffsetY + Int(RowD * SinAngle))
                    RowD = (35 * 11)
                    XX2 = CInt(OffsetX + Int(RowD * CosAngle))
                    YY2 = CInt(OffsetY + Int(RowD * SinAngle))
                    GraphOb1.DrawLine(Pens.Black, XX, YY, XX2, YY2)
                End If
                If (Col - 1) Mod 8 = 0 Then
                    RowD = (35 * 2)
                    XX = CInt(OffsetX + Int(RowD * CosAngle))
                    YY = CInt(OffsetY + Int(RowD * SinAngle))
                    RowD = (35 * 11)
                    XX2 = CInt(OffsetX + Int(RowD * CosAngle))
                    YY2 = CInt(OffsetY + Int(RowD * SinAngle))
                    GraphOb1.DrawLine(Pens.Black, XX, YY, XX2, YY2)
                End If
                If (Col - 1) Mod 16 = 0 Then
                    RowD = (35 * 1)
                    XX = CInt(OffsetX + Int(RowD * CosAngle))
                    YY = CInt(OffsetY + Int(RowD * SinAngle))
                    RowD = (35 * 11)
                    XX2 = CInt(OffsetX + Int(RowD * CosAngle))
                    YY2 = CInt(OffsetY + Int(RowD * SinAngle))
                    GraphOb1.DrawLine(Pens.Black, XX, YY, XX2, YY2)
                End If
                Ct = Ct + 1
                Angle = Angle - 4.5
                Col = Col + 1
                ' Ct counts exactly 80 columns. Col wraps from 80 back to 1, so StartCol = 75
                ' visits columns 75 to 80 and then 1 to 74.
                If Ct > 80 Then Exit Do
                If Col > 80 Then Col = 1
            Loop

            ' The status drawing is picked in priority order: game over first, then Level 5,
            ' otherwise the score.
            If GameOver = True Then
                DrawGameOver()
            ElseIf Level = 5 Then
                PressEnter()
            Else
                DrawScore()
            End If

            DrawTiles()

        End If


        ' The tile pass restarts at the same column and angle so that cells line up with the
        ' spokes drawn above.
        Col = StartCol
        Ct = 1
        Angle = 90
        Do
            SinAngle = Math.Sin((Angle * 3.141592) / (180))
            CosAngle = Math.Cos((Angle * 3.141592) / (180))
            Rect1.Width = Wid
            Rect1.Height = Ht
            For a As Integer = 1 To 11
                ' Cells whose LETT is an empty string are not drawn at all. A single space draws
                ' the cell circle with no text.
                If Board(a, Col).LETT <> "" Then

                    ' Worked example: row 3 at angle 0 (Ct = 21) gives RowD 105, so the cell
                    ' circle spans X 472 and Y 2 at size 26. The letter goes at (475,5) and the
                    ' points at the centre (485,15).
                    RowD = (35 * a)
                    Rect1.X = CInt(OffsetX + Int(RowD * CosAngle) - 13)
                    Rect1.Y = CInt(OffsetY + Int(RowD * SinAngle) - 13)
                    XX = CInt(OffsetX + Int(RowD * CosAngle) - 10)
                    YY = CInt(OffsetY + Int(RowD * SinAngle) - 10)
                    XX2 = CInt(OffsetX + Int(RowD * CosAngle))
                    YY2 = CInt(OffsetY + Int(RowD * SinAngle))

                    ' A used cell normally takes its player colour. It shows its bonus colour
                    ' instead when it is listed in Lets during a highlight draw.
                    If Board(a, Col).USED = True Then
                        LetIn = False
                        ' Linear scan of the first NumLets entries of Lets, matching column 1
                        ' against the row and column 2 against the column.
                        If DrawYellow = True Then
                            I7 = 0
                            Do
                                I7 = I7 + 1
                                If I7 > NumLets Then Exit Do
                                If a = Lets(I7, 1) And Col = Lets(I7, 2) Then
                                    LetIn = True
                                    Exit Do
                                End If
                            Loop
                        End If
                        If LetIn = True Then
                            Select Case Board(a, Col).VAL
                                Case "NO"
                                    GraphOb1.FillEllipse(BrushNO, Rect1)
                                Case "DL"
                                    GraphOb1.FillEllipse(BrushDL, Rect1)
                                Case "TL"
                                    GraphOb1.FillEllipse(BrushTL, Rect1)
                                Case "DW"
                                    GraphOb1.FillEllipse(BrushDW, Rect1)
                                Case "TW"
                                    GraphOb1.FillEllipse(BrushTW, Rect1)
                            End Select
                        Else
                            If Board(a, Col).PLAYER = 1 Then
                                GraphOb1.FillEllipse(BrushTI1, Rect1)
                            Else
                                GraphOb1.FillEllipse(BrushTI2, Rect1)
                            End If
                        End If
                    End If
                    ' Unused cells are coloured by their VAL bonus code. Any value other than the
                    ' five listed gets no fill, only the outline.
                    If Board(a, Col).USED = False Then
                        Select Case Board(a, Col).VAL
                            Case "NO"
                                GraphOb1.FillEllipse(BrushNO, Rect1)
                            Case "DL"
                                GraphOb1.FillEllipse(BrushDL, Rect1)
                            Case "TL"
                                GraphOb1.FillEllipse(BrushTL, Rect1)
                            Case "DW"
                                GraphOb1.FillEllipse(BrushDW, Rect1)
                            Case "TW"
                                GraphOb1.FillEllipse(BrushTW, Rect1)
                        End Select
                    End If
                    ' The black outline is drawn after the fill so that it stays visible.
                    GraphOb1.DrawEllipse(Pens.Black, Rect1)
                    ' The cursor arrow is drawn only on the cell at CurRow and CurCol. Its shape
                    ' is built from the radial unit vector (cos, sin) and the tangent vector
                    ' (-sin, cos), scaled to the 13-pixel cell radius.
                    If Col = CurCol And CurRow = a Then
                        ' The shaft runs 13 pixels each way along the tangent. The two head
                        ' strokes go from the tangent tip back to points 7 pixels inward and
                        ' outward along the radius.
                        If StartDirection = 1 Then
                            'vertical left
                            XX3 = CInt(OffsetX + Int(RowD * CosAngle) - Int(13 * SinAngle))
                            YY3 = CInt(OffsetY + Int(RowD * SinAngle) + Int(13 * CosAngle))
                            XX4 = CInt(OffsetX + Int(RowD * CosAngle) + Int(13 * SinAngle))
                            YY4 = CInt(OffsetY + Int(RowD * SinAngle) - Int(13 * CosAngle))
                            GraphOb1.DrawLine(Pens.Black, XX3, YY3, XX4, YY4)
                            XX3 = CInt(OffsetX + Int(RowD * CosAngle) + Int(13 * SinAngle))
                            YY3 = CInt(OffsetY + Int(RowD * SinAngle) - Int(13 * CosAngle))
                            XX4 = CInt(OffsetX + Int(RowD * CosAngle) + Int(0 * SinAngle) - Int(7 * CosAngle))
                            YY4 = CInt(OffsetY + Int(RowD * SinAngle) - Int(0 * CosAngle) - Int(7 * SinAngle))
                            GraphOb1.DrawLine(Pens.Black, XX3, YY3, XX4, YY4)
                            XX3 = CInt(OffsetX + Int(RowD * CosAngle) + Int(13 * SinAngle))
                            YY3 = CInt(OffsetY + Int(RowD * SinAngle) - Int(13 * CosAngle))
                            XX4 = CInt(OffsetX + Int(RowD * CosAngle) + Int(0 * SinAngle) + Int(7 * CosAngle))
                            YY4 = CInt(OffsetY + Int(RowD * SinAngle) - Int(0 * CosAngle) + Int(7 * SinAngle))
                            GraphOb1.DrawLine(Pens.Black, XX3, YY3, XX4, YY4)
                        End If
                        ' The shaft runs along the radius across the cell. The head sits at the
                        ' outer tip, with strokes back to points 7 pixels to either side along the
                        ' tangent.
                        If StartDirection = 2 Then
                            'horizontal down
                            XX3 = CInt(OffsetX + Int(RowD * CosAngle) - Int(13 * CosAngle))
                            YY3 = CInt(OffsetY + Int(RowD * SinAngle) - Int(13 * SinAngle))
                            XX4 = CInt(OffsetX + Int(RowD * CosAngle) + Int(13 * CosAngle))
                            YY4 = CInt(OffsetY + Int(RowD * SinAngle) + Int(13 * SinAngle))
                            GraphOb1.DrawLine(Pens.Black, XX3, YY3, XX4, YY4)
                            XX3 = CInt(OffsetX + Int(RowD * CosAngle) + Int(13 * CosAngle))
                            YY3 = CInt(OffsetY + Int(RowD * SinAngle) + Int(13 * SinAngle))
                            XX4 = CInt(OffsetX + Int(RowD * CosAngle) + Int(0 * CosAngle) - Int(7 * SinAngle))
                            YY4 = CInt(OffsetY + Int(RowD * SinAngle) + Int(0 * SinAngle) + Int(7 * CosAngle))
                            GraphOb1.DrawLine(Pens.Black, XX3, YY3, XX4, YY4)
                            XX3 = CInt(OffsetX + Int(RowD * CosAngle) + Int(13 * CosAngle))
                            YY3 = CInt(OffsetY + Int(RowD * SinAngle) + Int(13 * SinAngle))
                            XX4 = CInt(OffsetX + Int(RowD * CosAngle) + Int(0 * CosAngle) + Int(7 * SinAngle))
                            YY4 = CInt(OffsetY + Int(RowD * SinAngle) + Int(0 * SinAngle) - Int(7 * CosAngle))
                            GraphOb1.DrawLine(Pens.Black, XX3, YY3, XX4, YY4)
                        End If
                    End If
                    ' The letter is offset 10 pixels up and left of the cell centre, and the point
                    ' value is drawn from the centre itself.
                    If Board(a, Col).LETT <> " " Then
                        GraphOb1.DrawString(Board(a, Col).LETT, Font1, Brushes.Black, XX, YY)
                        GraphOb1.DrawString(Board(a, Col).PTS.ToString, Font2, Brushes.Black, XX2, YY2)
                    End If

                End If
            Next

            Ct = Ct + 1
            Angle = Angle - 4.5
            Col = Col + 1
            If Ct > 80 Then Exit Do
            If Col > 80 Then Col = 1

        Loop

        ' The highlight lasts for this one paint only, so any caller wanting it again must set
        ' DrawYellow before the next call.
        DrawYellow = False

    End Sub

End Class
