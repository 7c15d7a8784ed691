' Places a chosen play's word onto the board and handles several menu and timer events of the main
' form. PlayWord1 takes letters from the current player's rack, writes each letter and its point
' value into empty Board squares, and records those squares in Lets. It then optionally works out
' an odd StartCol midway along the new letters, redraws the board and rack, and switches the
' buttons to a pending-play state. The suggestion menu items call TakeBack before PlayWord, so
' only one suggested word is on the board at a time. The timers run one-shot jobs: opening a file
' at startup and a deferred rack redraw.
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    ' Plays Specific Word
    ' If 'Redraw' is true, draws entire board
    ' If 'Rotate' is false, doesn't compute click column
    Public Sub PlayWord1(ByVal Row0 As Integer, ByVal Col0 As Integer, ByVal Word1 As String, _
                         ByVal Dir As String, ByVal Redraw As Boolean, ByVal Rotate As Boolean, _
                         ByVal DrawRack1 As Boolean)
        ' The play index comes from the shared I2 rather than a parameter, so I2 must already hold
        ' the intended play before this is called; CurScore is copied from that play's SCR.
        PlayI = I2
        CurScore = Plays(PlayI).SCR
        Dim VRow, VTile, HCol, HTile, LetCol, LetRow As Integer
        ' Vertical words run down consecutive rows of column Col0 with no wrap-around.
        If Dir = "V" Then
            I = 0
            For VRow = Row0 To Row0 + Word1.Length - 1
                ' Only empty squares use up a rack tile; occupied squares are skipped, but the
                ' VRow - Row0 offset keeps Word1's letters lined up with their rows.
                If Board(VRow, Col0).USED = False Then
                    String2 = Word1.Substring(VRow - Row0, 1)
                    LetIn = False
                    ' A matching letter tile is used first; if none is found, the first slot
                    ' holding "*" is used, so the rack must hold one for any letter it cannot
                    ' supply.
                    For VTile = 1 To 7
                        If PlayerTiles(Player, VTile).LETT = String2 Then
                            LetIn = True
                            J = VTile
                            Exit For
                        End If
                    Next VTile
                    If LetIn = False Then
                        J = 1
                        Do Until PlayerTiles(Player, J).LETT = "*"
                            J = J + 1
                        Loop
                    End If
                    ' A slot set to " " with 0 points counts as empty in the rack.
                    PlayerTiles(Player, J).LETT = " "
                    PlayerTiles(Player, J).PTS = 0
                    Col1 = Col0
                    Board(VRow, Col1).LETT = String2
                    ' The point value comes from the first PtsN set that contains the letter; if
                    ' no set contains it, the square's PTS is left as it was.
                    If Pts0.Contains(String2) = True Then
                        Board(VRow, Col1).PTS = 0
                    ElseIf Pts1.Contains(String2) = True Then
                        Board(VRow, Col1).PTS = 1
                    ElseIf Pts2.Contains(String2) = True Then
                        Board(VRow, Col1).PTS = 2
                    ElseIf Pts3.Contains(String2) = True Then
                        Board(VRow, Col1).PTS = 3
                    ElseIf Pts4.Contains(String2) = True Then
                        Board(VRow, Col1).PTS = 4
                    ElseIf Pts5.Contains(String2) = True Then
                        Board(VRow, Col1).PTS = 5
                    ElseIf Pts8.Contains(String2) = True Then
                        Board(VRow, Col1).PTS = 8
                    ElseIf Pts10.Contains(String2) = True Then
                        Board(VRow, Col1).PTS = 10
                    End If
                    I = I + 1
                End If
            Next VRow
        End If

        If Dir = "H" Then
            ' Fact is the column step between letters on each row: 16 on row 1, 8 on row 2, 4 on
            ' rows 3–5, 2 on rows 6–10, 1 on row 11; any other row keeps the Fact value already
            ' set.
            Select Case Row0
                Case 1 : Fact = 16
                Case 2 : Fact = 8
                Case 3 : Fact = 4
                Case 4 : Fact = 4
                Case 5 : Fact = 4
                Case 6 : Fact = 2
                Case 7 : Fact = 2
                Case 8 : Fact = 2
                Case 9 : Fact = 2
                Case 10 : Fact = 2
                Case 11 : Fact = 1
            End Select
            I = 0
            ' Columns wrap modulo 80. For example, Row0 = 2 (Fact 8), Col0 = 75 and a three-letter
            ' word give HCol 75, 83, 91, which map to Col1 75, 3, 11.
            For HCol = Col0 To Col0 + (Word1.Length - 1) * Fact Step Fact
                Col1 = HCol
                While Col1 > 80
                    Col1 = Col1 - 80
                End While
                If Board(Row0, Col1).USED = False Then
                    String2 = Word1.Substring(I, 1)
                    LetIn = False
                    For HTile = 1 To 7
                        If PlayerTiles(Player, HTile).LETT = String2 Then
                            LetIn = True
                            J = HTile
                            Exit For
                        End If
                    Next HTile
                    If LetIn = False Then
                        J = 1
                        Do Until PlayerTiles(Player, J).LETT = "*"
                            J = J + 1
                        Loop
                    End If
                    PlayerTiles(Player, J).LETT = " "
                    PlayerTiles(Player, J).PTS = 0
                    Row1 = Row0
                    Board(Row1, Col1).LETT = String2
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
            Next HCol
        End If

        ' ********** MAKE ARRAY OF NEWLY PLACED LETTERS
        NumLets = 0
        ' PlayWord1 does not set USED when it places a letter, so the same USED = False test now
        ' finds exactly the newly placed squares. Lets(n, 1) holds the row and Lets(n, 2) the
        ' column, in word order.
        If Dir = "H" Then
            Select Case Row0
                Case 1 : Fact = 16
                Case 2 : Fact = 8
                Case 3 : Fact = 4
                Case 4 : Fact = 4
                Case 5 : Fact = 4
                Case 6 : Fact = 2
                Case 7 : Fact = 2
                Case 8 : Fact = 2
                Case 9 : Fact = 2
                Case 10 : Fact = 2
                Case 11 : Fact = 1
            End Select
            I = Row0
            For LetCol = Col0 To Col0 + Word1.Length * Fact - Fact Step Fact
                Col1 = LetCol
                While Col1 > 80 : Col1 = Col1 - 80 : End While
                If Board(I, Col1).USED = False Then
                    NumLets = NumLets + 1
                    Lets(NumLets, 1) = I
                    Lets(NumLets, 2) = Col1
                End If
            Next LetCol
        End If
        If Dir = "V" Then
            J = Col0
            For LetRow = Row0 To Row0 + Word1.Length - 1
                If Board(LetRow, J).USED = False Then
                    NumLets = NumLets + 1
                    Lets(NumLets, 1) = LetRow
                    Lets(NumLets, 2) = J
                End If
            Next LetRow
        End If

        StartDirection = 0
        CurCol = 0
        CurRow = 0

        ' StartCol is the wrapped midpoint of the first and last new letters, forced to be odd.
        ' For example, FCol 75 and LCol 11 become 75 and 91, the midpoint 83 wraps to 3, and 3
        ' stays as it is. FCol 4 and LCol 8 give 6, which drops to 5.
        If Rotate = True Then
            FCol = Lets(1, 2)
            LCol = Lets(NumLets, 2)
            If LCol < FCol Then LCol = LCol + 80
            StartCol = Convert.ToInt32(Int((FCol + LCol) / 2))
            While StartCol > 80
                StartCol = StartCol - 80
            End While
            If StartCol Mod 2 <> 1 Then
                StartCol = StartCol - 1
                ' Stepping down from column 1 would reach 0, so the value wraps back to 80.
                If StartCol < 1 Then StartCol = StartCol + 80
            End If
        End If

        If Redraw = True Then DrawBoard(True)

        ' While a placed word is waiting, only Take Back and Play are enabled; exchanging, passing
        ' and shuffling are blocked until the play is confirmed or taken back.
        If DrawRack1 = True Then
            DrawRack(True)
            DrawScore()
            butExchange.Enabled = False
            butPass.Enabled = False
            butShuffle.Enabled = False
            butTakeBack.Enabled = True
            butPlay.Enabled = True
        End If

    End Sub

    Private Sub TSug1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSug1.Click
        ' Any letters already placed are taken back first, so picking a suggestion replaces the
        ' current one instead of stacking another word on top of it. The first argument to
        ' PlayWord is the suggestion's number.
        TakeBack(False, False)
        PlayWord(1, False, True, True)
    End Sub

    Private Sub TSug2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSug2.Click
        TakeBack(False, False)
        PlayWord(2, False, True, True)
    End Sub

    Private Sub TSug3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSug3.Click
        TakeBack(False, False)
        PlayWord(3, False, True, True)
    End Sub

    Private Sub TSug4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSug4.Click
        TakeBack(False, False)
        PlayWord(4, False, True, True)
    End Sub

    Private Sub TSug5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSug5.Click
        TakeBack(False, False)
        PlayWord(5, False, True, True)
    End Sub

    Private Sub TSug6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSug6.Click
        TakeBack(False, False)
        PlayWord(6, False, True, True)
    End Sub

    Private Sub TSug7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSug7.Click
        TakeBack(False, False)
        PlayWord(7, False, True, True)
    End Sub

    Private Sub TSug8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSug8.Click
        TakeBack(False, False)
        PlayWord(8, False, True, True)
    End Sub

    Private Sub TSug9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSug9.Click
        TakeBack(False, False)
        PlayWord(9, False, True, True)
    End Sub

    Private Sub TSug10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSug10.Click
        TakeBack(False, False)
        PlayWord(10, False, True, True)
    End Sub

    Private Sub RecordsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RecordsToolStripMenuItem.Click
        ' The Records form is shown and this form is hidden, not closed, so its state stays in
        ' memory.
        Records.Show()
        Me.Hide()
    End Sub

    Private Sub TSug1_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSug1.DropDownClosed
        ' Timer1 restarts only after a game has started; opening the menu before that leaves it
        ' stopped.
        If Started = True Then
            Timer1.Enabled = True
        End If
    End Sub

    Private Sub TSuggestions_DropDownOpened(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSuggestions.DropDownOpened
        ' Opening the suggestions list only raises the RedrawNow flag; the redraw itself happens
        ' elsewhere.
        RedrawNow = True
    End Sub

    Private Sub timeStart_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timeStart.Tick
        ' The timer turns itself off first, so this startup step runs only once. If OpenFile
        ' fails, control goes back to Menu1.
        timeStart.Enabled = False
        If Not OpenFile() Then
            Menu1.Show()
            Me.Hide()
        End If
    End Sub

    Private Sub TimerRack_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerRack.Tick
        ' The rack is redrawn once when the timer fires, and then the timer is turned off so the
        ' redraw does not repeat.
        DrawRack(True)
        TimerRack.Enabled = False
    End Sub
End Class
