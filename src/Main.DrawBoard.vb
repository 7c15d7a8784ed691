' Paints a circular game board on pnlBoard: 80 columns laid out as spokes around a centre near the
' panel's top edge, each with up to 11 ring positions 35 pixels apart. Each position is shown as a
' filled circle with its letter and points, and the cursor position also gets an arrow. With
' Redraw set, the method first paints the background, rings, spokes and gray bands joining
' occupied neighbours, then calls the status routine and DrawTiles before painting the positions.
' Without Redraw, only the positions are repainted over what is already on the panel. Both passes
' walk the columns in the same order, starting at StartCol and wrapping after 80, so each column
' gets one fixed angle. Geometry and scratch values are shared fields of Main, and DrawYellow is
' cleared at the end.
Imports System.Drawing.Drawing2D

Partial Public Class Main
    Inherits System.Windows.Forms.Form

    Public Sub DrawBoard(ByVal Redraw As Boolean)
        ' A new Graphics is taken from the panel on every call, and the previous one is disposed
        ' first so only one is held at a time.
        If GraphOb1 IsNot Nothing Then GraphOb1.Dispose()
        GraphOb1 = pnlBoard.CreateGraphics()
        ' The board centre is (380, 15), so on a 430-pixel-high panel only the lower half of the
        ' circles shows. Ring k has radius k * 35, so ring 11 sits at 385.
        OffsetX = 380
        OffsetY = 15
        PicWid = 760
        PicHt = 430
        ' Tile circles are 26 by 26 and are centred by subtracting 13 from the position
        ' coordinates below.
        Wid = 26
        Ht = 26

        Dim R As Integer

        If Redraw Then

            Rect1.X = 0
            Rect1.Y = 0
            Rect1.Width = PicWid
            Rect1.Height = PicHt
            GraphOb1.FillRectangle(BackColor1, Rect1)

            ' Bounding box of a radius-405 disc centred on the board centre: X = 380 - 405 = -25,
            ' Y = 15 - 405 = -390, side 810. The white disc therefore reaches 20 pixels past ring
            ' 11.
            R = 405
            Rect1.X = Convert.ToInt32((PicWid / 2) - R)
            Rect1.Y = 0 - R + 15
            Rect1.Height = R * 2
            Rect1.Width = R * 2

            GraphOb1.FillEllipse(Brushes.White, Rect1)
            GraphOb1.DrawEllipse(Pens.Black, Rect1)

            ' Eleven outlines, radius 385 down to 35 in steps of 35, one per ring. Each box is the
            ' centre minus the radius, with a side of twice the radius.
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
            SinAngle = Math.Sin(Angle * 3.141592 / 180)
            CosAngle = Math.Cos(Angle * 3.141592 / 180)
            ' StartCol is placed at 90 degrees, straight down from the centre, and each following
            ' column is 4.5 degrees less, so 80 columns cover 360. Ct makes exactly 80 iterations
            ' whatever StartCol is. Example: StartCol 75 puts column 80 at 67.5 and column 1 at
            ' 63.
            Col = StartCol
            Ct = 1
            Angle = 90
            Do
                SinAngle = Math.Sin(Angle * 3.141592 / 180)
                CosAngle = Math.Cos(Angle * 3.141592 / 180)

                ' Sparser spokes reach further in: columns with Col - 1 divisible by 2 start at
                ' radius 210, by 4 at 105, by 8 at 70, by 16 at 35, and all end at 385. The tests
                ' overlap, so for example column 17 draws all four segments on top of each other.
                If ((Col - 1) Mod 2) = 0 Then
                    RowD = 210
                    ' Int floors the offset, rounding toward negative infinity, which matters on
                    ' the left and upper sides where cosine or sine is negative.
                    XX = OffsetX + Int(RowD * CosAngle)
                    YY = OffsetY + Int(RowD * SinAngle)
                    RowD = 385
                    XX2 = OffsetX + Int(RowD * CosAngle)
                    YY2 = OffsetY + Int(RowD * SinAngle)


                    GraphOb1.DrawLine(Pens.Black, XX, YY, XX2, YY2)
                End If


                If ((Col - 1) Mod 4) = 0 Then
                    RowD = 105
                    XX = OffsetX + Int(RowD * CosAngle)
                    YY = OffsetY + Int(RowD * SinAngle)
                    RowD = 385
                    XX2 = OffsetX + Int(RowD * CosAngle)
                    YY2 = OffsetY + Int(RowD * SinAngle)


                    GraphOb1.DrawLine(Pens.Black, XX, YY, XX2, YY2)
                End If


                If ((Col - 1) Mod 8) = 0 Then
                    RowD = 70
                    XX = OffsetX + Int(RowD * CosAngle)
                    YY = OffsetY + Int(RowD * SinAngle)
                    RowD = 385
                    XX2 = OffsetX + Int(RowD * CosAngle)
                    YY2 = OffsetY + Int(RowD * SinAngle)


                    GraphOb1.DrawLine(Pens.Black, XX, YY, XX2, YY2)
                End If


                If ((Col - 1) Mod 16) = 0 Then
                    RowD = 35
                    XX = OffsetX + Int(RowD * CosAngle)
                    YY = OffsetY + Int(RowD * SinAngle)
                    RowD = 385
                    XX2 = OffsetX + Int(RowD * CosAngle)
                    YY2 = OffsetY + Int(RowD * SinAngle)


                    GraphOb1.DrawLine(Pens.Black, XX, YY, XX2, YY2)
                End If
                If ThickLines Then

                    I = 9
                    For R = 2 To 11
                        If Board(R, Col).USED And Board(R - 1, Col).USED Then
                            RowD = R * 35
                            XX = OffsetX + Int(RowD * CosAngle)
                            YY = OffsetY + Int(RowD * SinAngle)
                            X1 = XX + (I * SinAngle)
                            Y1 = YY - (I * CosAngle)
                            X2 = XX - (I * SinAngle)
                            Y2 = YY + (I * CosAngle)
                            RowD = (R - 1) * 35
                            XX = OffsetX + Int(RowD * CosAngle)
                            YY = OffsetY + Int(RowD * SinAngle)
                            X3 = XX + (I * SinAngle)
                            Y3 = YY - (I * CosAngle)
                            X4 = XX - (I * SinAngle)
                            Y4 = YY + (I * CosAngle)


                            Dim P1 As Point = New Point(X1, Y1)
                            Dim P2 As Point = New Point(X2, Y2)
                            Dim P3 As Point = New Point(X3, Y3)
                            Dim P4 As Point = New Point(X4, Y4)
                            ' The corners go in the order P1, P2, P4, P3 so the outline runs
                            ' around the band rather than crossing itself.
                            Dim MyPoints(3) As Point
                            MyPoints(0) = P1
                            MyPoints(1) = P2
                            MyPoints(2) = P4
                            MyPoints(3) = P3

                            GraphOb1.FillPolygon(Brushes.DarkGray, MyPoints)
                        End If
                    Next R

                    ' Fact is how many columns away the next position on ring RR lies: 16 on ring
                    ' 1, 8 on ring 2, 4 on rings 3 to 5, 2 on rings 6 to 10 and 1 on ring 11. For
                    ' rings 1 to 10 this matches the spoke spacing drawn above.
                    For RR As Integer = 1 To 11
                        Select Case RR
                            Case Is = 1
                                Fact = 16
                            Case Is = 2
                                Fact = 8
                            Case Is = 3
                                Fact = 4
                            Case Is = 4
                                Fact = 4
                            Case Is = 5
                                Fact = 4
                            Case Is = 6
                                Fact = 2
                            Case Is = 7
                                Fact = 2
                            Case Is = 8
                                Fact = 2
                            Case Is = 9
                                Fact = 2
                            Case Is = 10
                                Fact = 2
                            Case Is = 11
                                Fact = 1
                        End Select


                        ' The neighbour is Fact columns on, at 4.5 degrees per column; for
                        ' example, ring 3 gives Angle - 18.
                        SinAngle2 = Math.Sin((Angle - (4.5 * Fact)) * 3.141592 / 180)
                        CosAngle2 = Math.Cos((Angle - (4.5 * Fact)) * 3.141592 / 180)
                        Col1 = Col + Fact
                        ' Wraps past the last column: Col 78 with Fact 4 gives 82, which becomes
                        ' 2.
                        If Col1 > 80 Then
                            Col1 = Col1 - 80
                        End If
                        If Board(RR, Col).USED And Board(RR, Col1).USED Then
                            RowD = RR * 35
                            XX = OffsetX + Int(RowD * CosAngle)
                            YY = OffsetY + Int(RowD * SinAngle)
                            X1 = XX - (I * CosAngle)
                            Y1 = YY - (I * SinAngle)
                            X2 = XX + (I * CosAngle)
                            Y2 = YY + (I * SinAngle)
                            RowD = RR * 35
                            XX = OffsetX + Int(RowD * CosAngle2)
                            YY = OffsetY + Int(RowD * SinAngle2)
                            X3 = XX - (I * CosAngle2)
                            Y3 = YY - (I * SinAngle2)
                            X4 = XX + (I * CosAngle2)
                            Y4 = YY + (I * SinAngle2)
                            Dim P1 As Point = New Point(X1, Y1)
                            Dim P2 As Point = New Point(X2, Y2)
                            Dim P3 As Point = New Point(X3, Y3)
                            Dim P4 As Point = New Point(X4, Y4)
                            Dim MyPoints(3) As Point
                            MyPoints(0) = P1
                            MyPoints(1) = P2
                            MyPoints(2) = P4
                            MyPoints(3) = P3

                            GraphOb1.FillPolygon(Brushes.DarkGray, MyPoints)
                        End If
                    Next RR
                End If
                Ct += 1
                Angle -= 4.5
                Col += 1
                If Ct > 80 Then
                    Exit Do
                End If
                If Col > 80 Then Col = 1
            Loop
            ' Exactly one of DrawGameOver, PressEnter (when Level is 5) or DrawScore is called,
            ' then DrawTiles. None of this runs when Redraw is False.
            If GameOver Then
                DrawGameOver()
            Else
                If Level = 5 Then
                    PressEnter()
                Else
                    DrawScore()
                End If
            End If

            DrawTiles()

        End If

        ' This second pass runs on every call and repeats the same 80-column walk to paint the
        ' positions. It comes after the lines and bands so the circles cover them.
        Col = StartCol
        Ct = 1
        Angle = 90
        Do
            SinAngle = Math.Sin(Angle * 3.141592 / 180)
            CosAngle = Math.Cos(Angle * 3.141592 / 180)


            Rect1.Width = Wid
            Rect1.Height = Ht

            For R = 1 To 11
                ' An empty LETT marks a row and column with no position, which is skipped
                ' entirely. A single space is a position drawn without text.
                If Board(R, Col).LETT <> "" Then
                    RowD = R * 35
                    ' Rect1 is the 26-pixel circle centred on the position. XX, YY is the letter
                    ' origin 10 pixels up and left of the centre, and XX2, YY2 is the centre,
                    ' where the points are written.
                    Rect1.X = Convert.ToInt32(OffsetX + Int(RowD * CosAngle) - 13)
                    Rect1.Y = Convert.ToInt32(OffsetY + Int(RowD * SinAngle) - 13)
                    XX = Convert.ToInt32(OffsetX + Int(RowD * CosAngle) - 10)
                    YY = Convert.ToInt32(OffsetY + Int(RowD * SinAngle) - 10)
                    XX2 = Convert.ToInt32(OffsetX + Int(RowD * CosAngle))
                    YY2 = Convert.ToInt32(OffsetY + Int(RowD * SinAngle))
                    If Board(R, Col).USED Then
                        LetIn = False
                        ' When DrawYellow is set, entries 1 to NumLets of Lets hold row and column
                        ' pairs. A USED position found there is filled with its value brush
                        ' instead of its player's brush. The search stops at the first match or
                        ' after NumLets entries, so a NumLets of 0 finds nothing.
                        If DrawYellow Then
                            I7 = 0
                            Do
                                I7 += 1
                                If I7 <= NumLets Then
                                    If R = Lets(I7, 1) And Col = Lets(I7, 2) Then
                                        LetIn = True
                                        Exit Do
                                    End If
                                Else
                                    Exit Do
                                End If
                            Loop
                        End If
                        If LetIn Then
                            Select Case Board(R, Col).VAL
                                Case Is = "NO"
                                    GraphOb1.FillEllipse(BrushNO, Rect1)
                                Case Is = "DL"
                                    GraphOb1.FillEllipse(BrushDL, Rect1)
                                Case Is = "TL"
                                    GraphOb1.FillEllipse(BrushTL, Rect1)
                                Case Is = "DW"
                                    GraphOb1.FillEllipse(BrushDW, Rect1)
                                Case Is = "TW"
                                    GraphOb1.FillEllipse(BrushTW, Rect1)
                            End Select
                        Else
                            ' PLAYER 1 gets BrushTI1; any other value, not only 2, gets BrushTI2.
                            If Board(R, Col).PLAYER = 1 Then
                                GraphOb1.FillEllipse(BrushTI1, Rect1)
                            Else
                                GraphOb1.FillEllipse(BrushTI2, Rect1)
                            End If
                        End If
                    End If
                    If Not Board(R, Col).USED Then
                        ' Unused positions are filled according to their value code. A VAL outside
                        ' these five codes, here or in the Lets case above, leaves the circle
                        ' unfilled but still outlined.
                        Select Case Board(R, Col).VAL
                            Case Is = "NO"
                                GraphOb1.FillEllipse(BrushNO, Rect1)
                            Case Is = "DL"
                                GraphOb1.FillEllipse(BrushDL, Rect1)
                            Case Is = "TL"
                                GraphOb1.FillEllipse(BrushTL, Rect1)
                            Case Is = "DW"
                                GraphOb1.FillEllipse(BrushDW, Rect1)
                            Case Is = "TW"
                                GraphOb1.FillEllipse(BrushTW, Rect1)
                        End Select
                    End If



                    GraphOb1.DrawEllipse(Pens.Black, Rect1)
                    ' The cursor position gets an arrow: a 26-pixel shaft through the centre, plus
                    ' two head strokes from the tip back to points 7 pixels either side of the
                    ' centre.
                    If Col = CurCol And CurRow = R Then

                        ' StartDirection 1 lays the shaft along (SinAngle, -CosAngle), the
                        ' direction in which the column number rises, with the tip at the +13 end.
                        ' At 90 degrees the arrow points right.
                        If StartDirection = 1 Then
                            XX3 = OffsetX + Int(RowD * CosAngle) - Int(13 * SinAngle)
                            YY3 = OffsetY + Int(RowD * SinAngle) + Int(13 * CosAngle)

                            XX4 = OffsetX + Int(RowD * CosAngle) + Int(13 * SinAngle)
                            YY4 = OffsetY + Int(RowD * SinAngle) - Int(13 * CosAngle)

                            GraphOb1.DrawLine(Pens.Black, XX3, YY3, XX4, YY4)


                            XX3 = OffsetX + Int(RowD * CosAngle) + Int(13 * SinAngle)
                            YY3 = OffsetY + Int(RowD * SinAngle) - Int(13 * CosAngle)
                            XX4 = OffsetX + Int(RowD * CosAngle) + Int(0 * SinAngle) - Int(7 * CosAngle)
                            YY4 = OffsetY + Int(RowD * SinAngle) - Int(0 * CosAngle) - Int(7 * SinAngle)
                            GraphOb1.DrawLine(Pens.Black, XX3, YY3, XX4, YY4)

                            XX3 = OffsetX + Int(RowD * CosAngle) + Int(13 * SinAngle)
                            YY3 = OffsetY + Int(RowD * SinAngle) - Int(13 * CosAngle)
                            XX4 = OffsetX + Int(RowD * CosAngle) + Int(0 * SinAngle) + Int(7 * CosAngle)
                            YY4 = OffsetY + Int(RowD * SinAngle) - Int(0 * CosAngle) + Int(7 * SinAngle)
                            GraphOb1.DrawLine(Pens.Black, XX3, YY3, XX4, YY4)


                        End If
                        ' StartDirection 2 lays the shaft along the spoke, with the tip 13 pixels
                        ' outward toward higher rows. Any StartDirection other than 1 or 2 draws
                        ' no arrow.
                        If StartDirection = 2 Then

                            XX3 = OffsetX + Int(RowD * CosAngle) - Int(13 * CosAngle)
                            YY3 = OffsetY + Int(RowD * SinAngle) - Int(13 * SinAngle)
                            XX4 = OffsetX + Int(RowD * CosAngle) + Int(13 * CosAngle)
                            YY4 = OffsetY + Int(RowD * SinAngle) + Int(13 * SinAngle)

                            GraphOb1.DrawLine(Pens.Black, XX3, YY3, XX4, YY4)

                            XX3 = OffsetX + Int(RowD * CosAngle) + Int(13 * CosAngle)
                            YY3 = OffsetY + Int(RowD * SinAngle) + Int(13 * SinAngle)
                            XX4 = OffsetX + Int(RowD * CosAngle) + Int(0 * CosAngle) - Int(7 * SinAngle)
                            YY4 = OffsetY + Int(RowD * SinAngle) + Int(0 * SinAngle) + Int(7 * CosAngle)
                            GraphOb1.DrawLine(Pens.Black, XX3, YY3, XX4, YY4)

                            XX3 = OffsetX + Int(RowD * CosAngle) + Int(13 * CosAngle)
                            YY3 = OffsetY + Int(RowD * SinAngle) + Int(13 * SinAngle)
                            XX4 = OffsetX + Int(RowD * CosAngle) + Int(0 * CosAngle) + Int(7 * SinAngle)
                            YY4 = OffsetY + Int(RowD * SinAngle) + Int(0 * SinAngle) - Int(7 * CosAngle)
                            GraphOb1.DrawLine(Pens.Black, XX3, YY3, XX4, YY4)


                        End If
                    End If
                    ' The letter is drawn at XX, YY with Font1, and PTS is drawn at the centre
                    ' with Font2.
                    If Board(R, Col).LETT <> " " Then
                        GraphOb1.DrawString(Board(R, Col).LETT, Font1, Brushes.Black, XX, YY)
                        GraphOb1.DrawString(Board(R, Col).PTS.ToString, Font2, Brushes.Black, XX2, YY2)
                    End If
                End If
        Next R
        ' Uses the same advance and wrap as the first pass, so each position gets the same angle
        ' in both passes.
        Ct += 1
        Angle -= 4.5
        Col += 1
        If Ct > 80 Then
            Exit Do
        End If
        If Col > 80 Then Col = 1
    Loop
    ' Cleared so the Lets lookup applies to this call only. Later calls use player brushes until
    ' DrawYellow is set again.
    DrawYellow = False


    End Sub
End Class
