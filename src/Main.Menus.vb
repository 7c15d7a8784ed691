' Menu handlers for the main game form: closing the form, turning Timer1 back on after a menu
' closes, showing the dictionary's two-letter words, tallying letters by letter, opening the
' instructions, redrawing the board and rack, and resetting the suggestion items. The handlers
' share the form-level String1–String3 and loop counters, so a value left in them by one handler
' is overwritten by the next. Most handlers do nothing useful until Started is set, and several
' turn Timer1 back on only in that state.
Partial Public Class Main
    Inherits System.Windows.Forms.Form

    Private Sub SaveExitTSMI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveExitTSMI.Click

        Me.Close()
    End Sub


    Private Sub HelpTSMI1_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpTSMI1.DropDownClosed

        ' Turns the timer back on when the Help menu closes, but only once a game has started.
        If Started Then Timer1.Enabled = True

    End Sub


    Private Sub FileMenu1_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles FileMenu1.DropDownClosed

        If Started Then Timer1.Enabled = True

    End Sub

    Private Sub TwoLetterTSMI1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TwoLetterTSMI1.Click

        If Not Started Then Exit Sub

        String1 = ""

        String1 = "AA AB AD AE AG AH AI AL AM AN AR AS AT AW AX AY" & vbNewLine &
            "BA BE BI BO BY" & vbNewLine &
            "DE DO" & vbNewLine &
            "ED EF EH EL EM EN ER ES ET EX" & vbNewLine &
            "FA FE" & vbNewLine &
            "GO" & vbNewLine &
            "HA HE HI HM HO" & vbNewLine &
            "ID IF IN IS IT" & vbNewLine &
            "JO" & vbNewLine &
            "KA KI" & vbNewLine &
            "LA LI LO" & vbNewLine &
            "MA ME MI MM MO MU MY" & vbNewLine &
            "NA NE NO NU" & vbNewLine &
            "OD OE OF OH OI OM ON OP OR OS OW OX OY" & vbNewLine &
            "PA PE PI" & vbNewLine &
            "QI" & vbNewLine &
            "RE" & vbNewLine &
            "SH SI SO" & vbNewLine &
            "TA TI TO" & vbNewLine &
            "UH UM UN UP US UT" & vbNewLine &
            "WE WO" & vbNewLine &
            "XI XU" & vbNewLine &
            "YA YE YO" & vbNewLine &
            "ZA"

        String1 = ""

        String2 = ""
        ' Scans Wrds from 1 to MaxI and keeps only two-letter entries, so the output depends on
        ' the order of the loaded word list.
        For I = 1 To MaxI
            If Wrds(I).Length = 2 Then

                String3 = Wrds(I)
                ' Skips an entry equal to the previous two-letter word, which removes repeats only
                ' when they are adjacent.
                If String3 <> String2 Then
                    If String2 <> "" Then
                        ' Starts a new line when the first letter changes, so "AA", "AB", "BA"
                        ' becomes "AA AB " and then "BA " on the next line.
                        If String3.Substring(0, 1) <> String2.Substring(0, 1) Then
                            String1 = String1 & vbNewLine
                        End If
                    End If
                    String1 = String1 & Wrds(I) & " "
                End If

                ' Updated for every two-letter word, so each comparison is against the last
                ' two-letter word seen, not the last word in the list.
                String2 = Wrds(I)

            End If
        Next

        MsgBox(String1, , "2-Letter Words (" & Language & ")")

        If Started Then Timer1.Enabled = True

    End Sub

    Private Sub LettersTSMI1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LettersTSMI1.Click

        If Not Started Then Exit Sub

        String1 = ""

        ' For each of the 26 letters in AlphaCharsX, adds the letter once per match in TilesUsed
        ' and in slots 1–7 of both racks, then a space. If E occurs twice in TilesUsed and once on
        ' rack 1, this gives "EEE "; a letter with no matches gives only the space.
        For I = 0 To 25

            String2 = AlphaCharsX(I)

            For J = 0 To TilesUsed.Length - 1
                If String2 = TilesUsed(J) Then String1 = String1 & String2
            Next
            For K = 1 To 7
                If String2 = PlayerTiles(1, K).LETT Then String1 = String1 & String2
            Next
            For K = 1 To 7
                If String2 = PlayerTiles(2, K).LETT Then String1 = String1 & String2
            Next
            String1 = String1 & " "

        Next

        MsgBox(String1, , "Letters not yet played")

        If Started Then Timer1.Enabled = True

    End Sub

    Private Sub InstructionsTSMI1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InstructionsTSMI1.Click

        Instruct.Show()

    End Sub

    Private Sub RedrawToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RedrawToolStripMenuItem.Click

        If Started Then DrawBoard(True) : DrawRack(True)

    End Sub

    Private Sub TSuggestions_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles TSuggestions.DropDownClosed
        ' Unlike the other menus, this also needs RedrawNow to be set before the timer restarts.
        If Started And RedrawNow Then Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Disables Find and all ten suggestion items and puts back their default captions.
    ''' </summary>
    Sub DisableSugs()
        TFind.Enabled = False
        TSug1.Enabled = False
        TSug2.Enabled = False
        TSug3.Enabled = False
        TSug4.Enabled = False
        TSug5.Enabled = False
        TSug6.Enabled = False
        TSug7.Enabled = False
        TSug8.Enabled = False
        TSug9.Enabled = False
        TSug10.Enabled = False

        TSug1.Text = "Suggestion 1"
        TSug2.Text = "Suggestion 2"
        TSug3.Text = "Suggestion 3"
        TSug4.Text = "Suggestion 4"
        TSug5.Text = "Suggestion 5"
        TSug6.Text = "Suggestion 6"
        TSug7.Text = "Suggestion 7"
        TSug8.Text = "Suggestion 8"
        TSug9.Text = "Suggestion 9"
        TSug10.Text = "Suggestion 10"

    End Sub

End Class
