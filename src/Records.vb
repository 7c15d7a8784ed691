''' <summary>
''' Shows a window over saved game results kept in a plain text file of nine-line records, and lets
''' the user sort them, mark some for removal and write the rest back. Loading reads the file into
''' the shared Recs array. Every later action then works on that array in place and rebuilds the
''' whole listing with MakeString. Sort handlers hide the controls with DisableAll and restore them
''' with EnableAll. Delete marks only set DEL and the Deleted flag; the file is rewritten solely by
''' OK after the user confirms, and closing the form returns control to Main.
''' </summary>
Public Class Records
    ''' <summary>
    ''' One game result. Nine fields match the nine lines of a record in the file, read in the order
    ''' NAME1, SCORE1, NAME2, SCORE2, TILES, LEVEL, DATE1, LANG, SUG; DEL exists only in memory as
    ''' the removal mark.
    ''' </summary>
    Private Structure RecStructure
        Dim NAME1 As String
        Dim NAME2 As String
        Dim SCORE1 As Integer
        Dim SCORE2 As Integer
        Dim TILES As Integer
        Dim LEVEL As Integer
        Dim DATE1 As String
        Dim PER As Integer
        Dim DEL As Boolean
        Dim SUG As Boolean
        Dim LANG As String
    End Structure

    ''' <summary>
    ''' Temporary slot that every sort handler uses to swap two neighbouring records.
    ''' </summary>
    Private Rec1 As RecStructure
    Private CurRec As Integer
    ''' <summary>
    ''' Filled from index 1 to NumRecs; index 0 is never used by any loop here.
    ''' </summary>
    Private Recs(20000) As RecStructure
    Private MaxRecs As Integer = 20000
    Private NumRecs As Integer
    Private fileInfo1 As IO.FileInfo
    ''' <summary>
    ''' True while at least one record carries a delete mark; butOK_Click uses it to decide whether
    ''' to ask before closing.
    ''' </summary>
    Private Deleted As Boolean

    ''' <summary>
    ''' Hides and disables every action control so no click reaches the shared array while a load or
    ''' sort runs; EnableAll must list the same controls, or one would stay hidden afterwards.
    ''' </summary>
    Public Sub DisableAll()
        butSugs.Enabled = False
        butLoad.Enabled = False
        butOK.Enabled = False
        butPlayer1.Enabled = False
        butPlayer2.Enabled = False
        butScore1.Enabled = False
        butScore2.Enabled = False
        butLevel.Enabled = False
        butLetters.Enabled = False
        butDelete.Enabled = False
        butUndelete.Enabled = False
        butLanguage.Enabled = False
        butCancel.Enabled = False
        butDelAll.Enabled = False
        butUnDelAll.Enabled = False

        butSugs.Visible = False
        butLoad.Visible = False
        butOK.Visible = False
        butPlayer1.Visible = False
        butPlayer2.Visible = False
        butScore1.Visible = False
        butScore2.Visible = False
        butLevel.Visible = False
        butLetters.Visible = False
        butDelete.Visible = False
        butUndelete.Visible = False
        butLanguage.Visible = False
        butCancel.Visible = False
        butDelAll.Visible = False
        butUnDelAll.Visible = False
        lblSort.Visible = False
    End Sub

    Public Sub EnableAll()
        butSugs.Enabled = True
        butLoad.Enabled = True
        butOK.Enabled = True
        butPlayer1.Enabled = True
        butPlayer2.Enabled = True
        butScore1.Enabled = True
        butScore2.Enabled = True
        butLevel.Enabled = True
        butLetters.Enabled = True
        butDelete.Enabled = True
        butUndelete.Enabled = True
        butLanguage.Enabled = True
        butCancel.Enabled = True
        butDelAll.Enabled = True
        butUnDelAll.Enabled = True

        butSugs.Visible = True
        butLoad.Visible = True
        butOK.Visible = True
        butPlayer1.Visible = True
        butPlayer2.Visible = True
        butScore1.Visible = True
        butScore2.Visible = True
        butLevel.Visible = True
        butLetters.Visible = True
        butDelete.Visible = True
        butUndelete.Visible = True
        butLanguage.Visible = True
        butCancel.Visible = True
        butDelAll.Visible = True
        butUnDelAll.Visible = True
        lblSort.Visible = True
    End Sub

    ''' <summary>
    ''' Rebuilds the whole listing from Recs(1 To NumRecs). Each line holds a two-character delete
    ''' flag, the number right-aligned in 4 columns, names right-aligned in 12, scores in 6, and a W
    ''' after the higher score, then level, tiles, language, suggestion flag and date separated by
    ''' spaces. A padding loop runs zero times when the value is already wider, so long names push
    ''' later columns right instead of being cut.
    ''' </summary>
    Public Sub MakeString()
        Dim J As Integer
        Dim K As Integer
        Dim L As Integer
        Dim M As Integer
        String1 = ""
        ' Ct moves in step with K, so the number shown is the record's current array position;
        ' Delete and Undelete take that number, and it changes after any sort.
        Ct = 0
        I = CurRec
        For K = 1 To NumRecs
            Ct = Ct + 1
            If Recs(K).DEL = True Then
                String1 = String1 & "D "
            Else
                String1 = String1 & "  "
            End If
            For J = 1 To 4 - Len(Ct.ToString)
                String1 = String1 & " "
            Next
            String1 = String1 & Ct.ToString
            For L = 1 To 12 - Recs(K).NAME1.Length
                String1 = String1 & " "
            Next
            String1 = String1 & Recs(K).NAME1
            For M = 1 To 6 - Len(Recs(K).SCORE1.ToString)
                String1 = String1 & " "
            Next
            String1 = String1 & Recs(K).SCORE1.ToString

            ' Only a strictly higher score earns the marker: Ann 310 against Bob 250 puts W after
            ' 310 and blanks after 250, while a tie leaves blanks on both sides.
            If Recs(K).SCORE1 > Recs(K).SCORE2 Then
                String1 = String1 & " W "
            Else
                String1 = String1 & "   "
            End If

            For L = 1 To 12 - Recs(K).NAME2.Length
                String1 = String1 & " "
            Next
            String1 = String1 & Recs(K).NAME2
            For M = 1 To 6 - Len(Recs(K).SCORE2.ToString)
                String1 = String1 & " "
            Next
            String1 = String1 & Recs(K).SCORE2.ToString
            If Recs(K).SCORE1 < Recs(K).SCORE2 Then
                String1 = String1 & " W "
            Else
                String1 = String1 & "   "
            End If

            String1 = String1 & Recs(K).LEVEL.ToString
            String1 = String1 & " "
            String1 = String1 & Recs(K).TILES.ToString
            String1 = String1 & " "
            String1 = String1 & Recs(K).LANG
            String1 = String1 & " "
            String1 = String1 & Recs(K).SUG.ToString
            String1 = String1 & " "
            String1 = String1 & Recs(K).DATE1
            String1 = String1 & vbNewLine
        Next
        ' The string is empty only when NumRecs is 0, because each record adds at least a line
        ' break.
        If String1 = "" Then
            String1 = "There are no records to show."
        End If

        txtRec.Text = String1
    End Sub

    ''' <summary>
    ''' Reads the file in two passes. The first pass only counts lines to check that they form whole
    ''' nine-line records. The second pass fills Recs nine lines at a time, so 27 lines give NumRecs
    ''' = 3.
    ''' </summary>
    Public Sub ReadFiles()
        FileName = System.Windows.Forms.Application.StartupPath & "\Scores\Scores1.txt"
        Dim fileInfo1 As System.IO.FileInfo
        fileInfo1 = My.Computer.FileSystem.GetFileInfo(FileName)

        ' A missing file leaves NumRecs and Recs unchanged, so the caller still lists whatever was
        ' loaded before.
        If fileInfo1.Exists = False Then
            MsgBox("Records file does not exist.")
            Exit Sub
        End If

        Dim FileIn As New System.IO.StreamReader(FileName)

        I1 = 0
        Do While Not FileIn.EndOfStream
            I1 = I1 + 1
            FileIn.ReadLine()
        Loop

        ' A count such as 28 lines cannot split into records. The file is replaced by an empty
        ' one, and the in-memory array is left as it was.
        If (I1 Mod 9) <> 0 Then
            MsgBox("Records file has been corrupted.")
            FileIn.Close()
            fileInfo1.Create().Close()
            Exit Sub
        End If

        FileIn.Close()
        FileIn = New System.IO.StreamReader(FileName)
        NumRecs = 0
        Do While Not FileIn.EndOfStream
            ' Records beyond the array limit are neither read nor stored.
            If NumRecs < (MaxRecs - 3) Then
                NumRecs = NumRecs + 1
                Recs(NumRecs).NAME1 = FileIn.ReadLine
                ' Val returns 0 for text that does not start with a number, so a damaged score
                ' line loads as 0 instead of raising an error.
                Recs(NumRecs).SCORE1 = Val(FileIn.ReadLine())
                Recs(NumRecs).NAME2 = FileIn.ReadLine()
                Recs(NumRecs).SCORE2 = Val(FileIn.ReadLine())
                Recs(NumRecs).TILES = Val(FileIn.ReadLine())
                Recs(NumRecs).LEVEL = Val(FileIn.ReadLine())
                Recs(NumRecs).DATE1 = FileIn.ReadLine()
                Recs(NumRecs).LANG = FileIn.ReadLine()
                ' The text is converted to Boolean; butOK_Click writes this field with ToString,
                ' so "True" or "False" round-trips.
                Recs(NumRecs).SUG = FileIn.ReadLine()
                ' Every reload clears all delete marks.
                Recs(NumRecs).DEL = False
            Else
                Exit Do
            End If
        Loop

        FileIn.Close()

        CurRec = 1

        ' Me.Close is requested from inside ReadFiles, but the calling handler still runs its
        ' remaining steps after this returns.
        If NumRecs = 0 Then
            MsgBox("No records yet.")
            Me.Close()
        End If

    End Sub

    ''' <summary>
    ''' Hands the screen back to Main, and redraws its board and rack only when a game is under way.
    ''' </summary>
    Private Sub Records_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Main.Show()
        If Started = True Then
            Main.DrawBoard(True)
            Main.DrawRack(True)
        End If
    End Sub

    ''' <summary>
    ''' Only Load is offered at first, since every other action assumes Recs has been filled.
    ''' </summary>
    Private Sub Records_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call DisableAll()
        butLoad.Enabled = True
        butLoad.Visible = True
    End Sub

    Private Sub butLoad_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butLoad.Click
        txtRec.Text = "Please wait..."
        Call DisableAll()
        Call ReadFiles()
        CurRec = 1
        Call MakeString()
        EnableAll()
        ' Deleted is reset because ReadFiles has just cleared every DEL mark.
        Deleted = False
    End Sub

    Private Sub butOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butOK.Click
        ' Without marks, OK just closes, first restarting Main's timer when a game is running.
        If Deleted = False Then
            If Started = True Then
                Main.Timer1.Enabled = True
            End If
            Close()
            Exit Sub
        End If

        Response = MsgBox("DELETE forever the records marked with a 'D'?", MsgBoxStyle.YesNoCancel)

        ' Cancel keeps the form open. Yes rewrites the file. No skips the write and closes.
        If Response = vbCancel Then Exit Sub

        If (Response = vbYes) Then

            FileName = System.Windows.Forms.Application.StartupPath & "\Scores\Scores1.txt"
            ' Opening with append set to False empties the file at once, so every record that
            ' survives must be written in this pass.
            Dim FileOut As New System.IO.StreamWriter(FileName, False)
            LetIn = False
            ' Here LetIn becomes True when at least one record is unmarked.
            For I As Integer = 1 To NumRecs
                If Recs(I).DEL = False Then
                    LetIn = True
                End If
            Next
            If LetIn = False Then
                MsgBox("One record will be left. (Cannot delete all the records.)")
            End If

            For I As Integer = 1 To NumRecs
                ' When every record is marked, the one at position 1 in the current sort order is
                ' still written, so the file keeps exactly one record. For example, with all
                ' marked after a Score1 sort, the highest first-player score survives. Fields go
                ' out in the nine-line order ReadFiles expects.
                If Recs(I).DEL = False Or (LetIn = False And I = 1) Then
                    FileOut.WriteLine(Recs(I).NAME1)
                    FileOut.WriteLine(Recs(I).SCORE1.ToString)
                    FileOut.WriteLine(Recs(I).NAME2)
                    FileOut.WriteLine(Recs(I).SCORE2.ToString)
                    FileOut.WriteLine(Recs(I).TILES.ToString)
                    FileOut.WriteLine(Recs(I).LEVEL.ToString)
                    FileOut.WriteLine(Recs(I).DATE1)
                    FileOut.WriteLine(Recs(I).LANG)
                    FileOut.WriteLine(Recs(I).SUG.ToString)
                End If
            Next

            FileOut.Close()
        End If

        If Started = True Then
            Main.Timer1.Enabled = True
        End If
        Me.Close()
    End Sub

    ''' <summary>
    ''' Bubble sort with NumRecs - 1 full passes over all adjacent pairs; four records take 3 passes
    ''' of 3 comparisons each. Swapping only on a strictly greater NAME1 sorts names ascending and
    ''' keeps tied records in their previous relative order. The order stays in Recs, so the numbers
    ''' shown and the record OK keeps follow it.
    ''' </summary>
    Private Sub butPlayer1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPlayer1.Click
        txtRec.Text = "Please wait..."
        Call DisableAll()
        For I As Integer = 1 To NumRecs - 1
            For J As Integer = 1 To NumRecs - 1
                If Recs(J).NAME1 > Recs(J + 1).NAME1 Then
                    Rec1 = Recs(J)
                    Recs(J) = Recs(J + 1)
                    Recs(J + 1) = Rec1
                End If
            Next
        Next
        CurRec = 1
        Call MakeString()
        Call EnableAll()
    End Sub
    ''' <summary>
    ''' Same pass structure as the first-player sort, on NAME2 ascending; CurRec is left as it was.
    ''' </summary>
    Private Sub butPlayer2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butPlayer2.Click
        txtRec.Text = "Please wait..."
        Call DisableAll()
        For I As Integer = 1 To NumRecs - 1
            For J As Integer = 1 To NumRecs - 1
                If Recs(J).NAME2 > Recs(J + 1).NAME2 Then
                    Rec1 = Recs(J)
                    Recs(J) = Recs(J + 1)
                    Recs(J + 1) = Rec1
                End If
            Next
        Next
        Call MakeString()
        Call EnableAll()
    End Sub
    ''' <summary>
    ''' Ascending by level, with equal levels keeping their previous relative order.
    ''' </summary>
    Private Sub butLevel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butLevel.Click
        txtRec.Text = "Please wait..."
        Call DisableAll()
        For I As Integer = 1 To NumRecs - 1
            For J As Integer = 1 To NumRecs - 1
                If Recs(J).LEVEL > Recs(J + 1).LEVEL Then
                    Rec1 = Recs(J)
                    Recs(J) = Recs(J + 1)
                    Recs(J + 1) = Rec1
                End If
            Next
        Next
        Call MakeString()
        Call EnableAll()
    End Sub
    ''' <summary>
    ''' Ascending by tile count.
    ''' </summary>
    Private Sub butLetters_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butLetters.Click
        txtRec.Text = "Please wait..."
        Call DisableAll()
        For I As Integer = 1 To NumRecs - 1
            For J As Integer = 1 To NumRecs - 1
                If Recs(J).TILES > Recs(J + 1).TILES Then
                    Rec1 = Recs(J)
                    Recs(J) = Recs(J + 1)
                    Recs(J + 1) = Rec1
                End If
            Next
        Next
        Call MakeString()
        Call EnableAll()
    End Sub
    ''' <summary>
    ''' The comparison is reversed, so the highest first-player score comes first.
    ''' </summary>
    Private Sub butScore1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butScore1.Click
        txtRec.Text = "Please wait..."
        Call DisableAll()
        For I As Integer = 1 To NumRecs - 1
            For J As Integer = 1 To NumRecs - 1
                If Recs(J).SCORE1 < Recs(J + 1).SCORE1 Then
                    Rec1 = Recs(J)
                    Recs(J) = Recs(J + 1)
                    Recs(J + 1) = Rec1
                End If
            Next
        Next
        Call MakeString()
        Call EnableAll()
    End Sub
    ''' <summary>
    ''' Highest second-player score first.
    ''' </summary>
    Private Sub butScore2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butScore2.Click
        txtRec.Text = "Please wait..."
        Call DisableAll()
        For I As Integer = 1 To NumRecs - 1
            For J As Integer = 1 To NumRecs - 1
                If Recs(J).SCORE2 < Recs(J + 1).SCORE2 Then
                    Rec1 = Recs(J)
                    Recs(J) = Recs(J + 1)
                    Recs(J + 1) = Rec1
                End If
            Next
        Next
        Call MakeString()
        Call EnableAll()
    End Sub
    ''' <summary>
    ''' Reloads the file, which clears all marks, then reverses the order: each round carries the
    ''' first record to position J + 1. Traced on A, B, C: J = 2 gives B, C, A, and J = 1 gives C,
    ''' B, A. The last record in the file ends up first.
    ''' </summary>
    Private Sub butDate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtRec.Text = "Please wait..."
        Call DisableAll()
        Call ReadFiles()
        J = NumRecs - 1
        Do While J >= 1
            For I As Integer = 1 To J
                Rec1 = Recs(I)
                Recs(I) = Recs(I + 1)
                Recs(I + 1) = Rec1
            Next
            J = J - 1
        Loop
        Call MakeString()
        Call EnableAll()
    End Sub
    ''' <summary>
    ''' Leaves without writing, so any delete marks are discarded.
    ''' </summary>
    Private Sub butCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butCancel.Click
        If Started = True Then
            Main.Timer1.Enabled = True
        End If
        Me.Close()
    End Sub
    ''' <summary>
    ''' Steps CurRec back, wrapping from 1 round to NumRecs.
    ''' </summary>
    Private Sub butPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CurRec = CurRec - 1
        If CurRec < 1 Then CurRec = NumRecs
        Call MakeString()
    End Sub
    Private Sub butDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDelete.Click
        ' Val of empty or non-numeric input yields 0, which falls outside 1..NumRecs, so nothing
        ' changes.
        I = Val(InputBox("Enter the Number of the record to delete."))
        If I >= 1 And I <= NumRecs Then
            Recs(I).DEL = True
            Call MakeString()
            ' Deleted is recomputed from all marks rather than simply set, so it matches the array
            ' after each change.
            LetIn = False
            For J As Integer = 1 To NumRecs
                If Recs(J).DEL = True Then
                    LetIn = True
                End If
            Next
            If LetIn = True Then
                Deleted = True
            Else
                Deleted = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Ascending by language text.
    ''' </summary>
    Private Sub butLanguage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butLanguage.Click
        txtRec.Text = "Please wait..."
        Call DisableAll()
        For I As Integer = 1 To NumRecs - 1
            For J As Integer = 1 To NumRecs - 1
                If Recs(J).LANG > Recs(J + 1).LANG Then
                    Rec1 = Recs(J)
                    Recs(J) = Recs(J + 1)
                    Recs(J + 1) = Rec1
                End If
            Next
        Next
        Call MakeString()
        Call EnableAll()
    End Sub
    Private Sub butPrevPrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CurRec = 1
        Call MakeString()
    End Sub
    ''' <summary>
    ''' Steps back but stops at 1 instead of wrapping.
    ''' </summary>
    Private Sub butPrev_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If CurRec <> 1 Then CurRec = CurRec - 1
        Call MakeString()
    End Sub
    ''' <summary>
    ''' Steps forward, wrapping from NumRecs back to 1.
    ''' </summary>
    Private Sub butNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CurRec = CurRec + 1
        If CurRec > NumRecs Then CurRec = 1
        Call MakeString()
    End Sub
    Private Sub ButNextNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        CurRec = NumRecs
        Call MakeString()
    End Sub
    ''' <summary>
    ''' Marks every record; OK will still keep the one at position 1.
    ''' </summary>
    Private Sub butDelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butDelAll.Click
        For I As Integer = 1 To NumRecs
            Recs(I).DEL = True
        Next
        Deleted = True
        Call MakeString()
    End Sub
    ''' <summary>
    ''' Clearing every mark and Deleted lets OK close without asking.
    ''' </summary>
    Private Sub butUnDelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butUnDelAll.Click
        For I As Integer = 1 To NumRecs
            Recs(I).DEL = False
        Next
        Deleted = False
        Call MakeString()
    End Sub
    Private Sub butUndelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butUndelete.Click
        ' Mirror of Delete; clearing the last remaining mark sets Deleted back to False.
        I = Val(InputBox("Enter the Number of the record to undelete."))
        If I >= 1 And I <= NumRecs Then
            Recs(I).DEL = False
            Call MakeString()
            LetIn = False
            For J As Integer = 1 To NumRecs
                If Recs(J).DEL = True Then
                    LetIn = True
                End If
            Next
            If LetIn = True Then
                Deleted = True
            Else
                Deleted = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Relational comparison of Booleans in Visual Basic treats True as -1 and False as 0, so
    ''' swapping on greater-than moves records with SUG True ahead of those with False.
    ''' </summary>
    Private Sub butSugs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles butSugs.Click
        txtRec.Text = "Please wait..."
        Call DisableAll()
        For I As Integer = 1 To NumRecs - 1
            For J As Integer = 1 To NumRecs - 1
                If Recs(J).SUG > Recs(J + 1).SUG Then
                    Rec1 = Recs(J)
                    Recs(J) = Recs(J + 1)
                    Recs(J + 1) = Rec1
                End If
            Next
        Next
        Call MakeString()
        Call EnableAll()
    End Sub
End Class
