' Finds which words can be spelled from the current player's rack by searching the word list
' loaded into Wrds. ReadWords fills Wrds and MaxI, and CheckList and CheckPrefix then
' binary-search that array, so the word file must already be in ascending order under the string
' comparison these searches use. AllPossible walks orderings of up to seven rack tiles. It calls
' CheckList for pairs, CheckPrefix once per three-letter start to copy the matching words into
' ShortList, and CheckShortList and CheckShortPrefix for longer strings. All state passes through
' module fields such as FirstI, LastI, CurrI, String1, String2 and L1 to L7.
Option Strict Off
Option Explicit On

Partial Module Computer

    ''' <summary>
    ''' Binary-searches Wrds(0..MaxI) for an entry whose first three characters equal Word1, so only
    ''' a three-character Word1 can match. On success it widens the hit to the whole run of
    ''' neighbouring entries sharing that prefix and copies that run into ShortList from index 1,
    ''' with the count in NShortList. On failure ShortList and NShortList keep their previous
    ''' contents.
    ''' </summary>
    Public Function CheckPrefix(ByVal Word1 As String) As Boolean
        CheckPrefix = False
        String2 = Word1
        FirstI = 0
        LastI = MaxI
        ' The midpoint rounds down: with MaxI 100 the first probe is Wrds(50), and if the prefix
        ' sorts above that entry the next probe is (50 + 100) / 2 = 75.
        CurrI = CInt(Int((LastI + FirstI) / 2))
        Ct = 0

        Do

            PrevI = CurrI
            String1 = Wrds(CurrI)
            ' An entry shorter than three characters cannot be cut to a prefix, so it only serves
            ' as the ordering pivot below.
            If String1.Length >= 3 Then
                If (String2 = String1.Substring(0, 3)) Then
                    CheckPrefix = True
                    Exit Do
                End If
            End If
            String1 = Wrds(FirstI)
            If String1.Length >= 3 Then
                If (String2 = String1.Substring(0, 3)) Then
                    CurrI = FirstI
                    CheckPrefix = True
                    Exit Do
                End If
            End If

            String1 = Wrds(LastI)
            If String1.Length >= 3 Then
                If (String2 = String1.Substring(0, 3)) Then
                    CurrI = LastI
                    CheckPrefix = True
                    Exit Do
                End If
            End If

            String1 = Wrds(CurrI)

            If LastI = FirstI Then Exit Do

            ' The bounds move onto the midpoint rather than past it, so the range roughly halves
            ' each round.
            If (String2 > String1) Then
                FirstI = CurrI
            Else
                LastI = CurrI
            End If

            CurrI = CInt(Int((LastI + FirstI) / 2))
            Ct = Ct + 1
            ' Twenty rounds at most. This is enough to halve 370,001 slots down to one, and it
            ' also ends the loop when the bounds are adjacent and the midpoint no longer moves.
            If Ct > 19 Then
                Exit Do
            End If

        Loop

        ' Walks down from the hit until an entry no longer shares the prefix, is shorter than
        ' three characters, or index 1 is reached, leaving FirstI on the lowest matching entry.
        If CheckPrefix Then
            FirstI = CurrI

Here:

            FirstI = FirstI - 1
            If FirstI < 1 Then
                FirstI = 1
                GoTo There
            End If
            String1 = Wrds(FirstI)
            If String1.Length < 3 Then
                FirstI = FirstI + 1
                GoTo There
            End If

            If (String1.Substring(0, 3) = String2) Then
                GoTo Here
            End If
            FirstI = FirstI + 1

There:

            ' Walks the same way upward, stopping at MaxI, so LastI ends on the highest matching
            ' entry.
            LastI = CurrI
here2:
            LastI = LastI + 1
            If LastI > MaxI Then
                LastI = MaxI
                GoTo There2
            End If
            String1 = Wrds(LastI)
            If String1.Length < 3 Then
                LastI = LastI - 1
                GoTo There2
            End If

            If (String1.Substring(0, 3) = String2) Then
                GoTo here2
            End If
            LastI = LastI - 1

There2:

            ' ShortList is rebuilt from slot 1, and a run longer than 10000 entries is cut at the
            ' array's last slot.
            NShortList = 0
            For I As Integer = FirstI To LastI
                NShortList = NShortList + 1
                ShortList(NShortList) = Wrds(I)

                If NShortList >= 10000 Then Exit For
            Next

        End If

    End Function


    ''' <summary>
    ''' Runs the same bounded binary search as CheckPrefix but for an exact match of a whole entry,
    ''' and leaves ShortList alone. It still overwrites FirstI, LastI, CurrI, PrevI, String1,
    ''' String2 and Ct.
    ''' </summary>
    Public Function CheckList(ByVal Word1 As String) As Boolean
        CheckList = False
        String2 = Word1
        FirstI = 0
        LastI = MaxI
        CurrI = CInt(Int((LastI + FirstI) / 2))

        Ct = 0

        Do

            PrevI = CurrI

            If (String2 = Wrds(CurrI)) Then
                CheckList = True
                Exit Do
            End If

            If (String2 = Wrds(FirstI)) Then
                CheckList = True
                Exit Do
            End If

            If (String2 = Wrds(LastI)) Then
                CheckList = True
                Exit Do
            End If

            String1 = Wrds(CurrI)

            If LastI = FirstI Then Exit Do

            If (String2 > String1) Then
                FirstI = CurrI
            Else
                LastI = CurrI
            End If

            CurrI = CInt(Int((LastI + FirstI) / 2))

            Ct = Ct + 1

            If Ct > 19 Then
                Exit Do
            End If

        Loop

    End Function

    Public Sub AllPossibleNew()

    End Sub

    ''' <summary>
    ''' Starts from empty results by clearing NWords1 to NWords7 and rows 1 to 7, columns 1 to 10000
    ''' of WordsW. It then runs seven hand-nested loops, one per letter position, over slots 1 to 7
    ''' of row Player of PlayerTiles.
    ''' </summary>
    Public Sub AllPossible()

        NWords1 = 0
        NWords2 = 0
        NWords3 = 0
        NWords4 = 0
        NWords5 = 0
        NWords6 = 0
        NWords7 = 0
        For I As Integer = 1 To 7
            For J As Integer = 1 To 10000
                WordsW(I, J) = ""
            Next
        Next


        I1 = 0
        Do
            I1 = I1 + 1

            ' Each chosen tile is blanked before the inner levels run, so it cannot be picked
            ' twice in one string. Every exit path reaches the matching restore line, which leaves
            ' the rack as it was once the loops finish. A slot holding a space is skipped, whether
            ' it was empty or is in use further out.
            L1 = PlayerTiles(Player, I1).LETT
            PlayerTiles(Player, I1).LETT = " "
            If L1 = " " Then GoTo Here2


            I2 = 0
            Do
                I2 = I2 + 1
                L2 = PlayerTiles(Player, I2).LETT
                PlayerTiles(Player, I2).LETT = " "
                If L2 = " " Then GoTo Here1

                ' Two-letter strings go to CheckList because no prefix run has been gathered at
                ' this depth yet.
                If CheckList(L1 & L2) Then
                    AddWord(L1 & L2)
                End If

                I3 = 0
                Do
                    I3 = I3 + 1
                    L3 = PlayerTiles(Player, I3).LETT
                    PlayerTiles(Player, I3).LETT = " "
                    If L3 = " " Then GoTo Here11
                    ' CheckPrefix runs once per three-letter start and refills ShortList. When no
                    ' entry starts with these letters, every longer string from this start is
                    ' skipped.
                    If CheckPrefix(L1 & L2 & L3) = False Then GoTo Here11
                    If CheckShortList(L1 & L2 & L3) Then
                        AddWord(L1 & L2 & L3)
                    End If

                    I4 = 0
                    Do
                        I4 = I4 + 1
                        L4 = PlayerTiles(Player, I4).LETT
                        PlayerTiles(Player, I4).LETT = " "
                        If L4 = " " Then GoTo Here111

                        If CheckShortList(L1 & L2 & L3 & L4) Then
                            AddWord(L1 & L2 & L3 & L4)
                        End If

                        ' A False from CheckShortPrefix skips the fifth and deeper positions for
                        ' this four-letter start.
                        If (CheckShortPrefix(L1 & L2 & L3 & L4) = False) Then GoTo Here111


                        I5 = 0
                        Do
                            I5 = I5 + 1
                            L5 = PlayerTiles(Player, I5).LETT
                            PlayerTiles(Player, I5).LETT = " "
                            If L5 <> " " Then
                                If CheckShortList(L1 & L2 & L3 & L4 & L5) Then
                                    AddWord(L1 & L2 & L3 & L4 & L5)
                                End If

                                If CheckShortPrefix(L1 & L2 & L3 & L4 & L5) = True Then

                                    I6 = 0
                                    Do
                                        I6 = I6 + 1
                                        L6 = PlayerTiles(Player, I6).LETT
                                        PlayerTiles(Player, I6).LETT = " "
                                        If L6 <> " " Then

                                            If CheckShortList(L1 & L2 & L3 & L4 & L5 & L6) Then
                                                AddWord(L1 & L2 & L3 & L4 & L5 & L6)
                                            End If

                                            If CheckShortPrefix(L1 & L2 & L3 & L4 & L5) = True Then

                                                I7 = 0
                                                Do
                                                    I7 = I7 + 1
                                                    L7 = PlayerTiles(Player, I7).LETT
                                                    PlayerTiles(Player, I7).LETT = " "
                                                    If L7 <> " " Then

                                                        If CheckShortList(L1 & L2 & L3 & L4 & L5 & L6 & L7) Then
                                                            AddWord(L1 & L2 & L3 & L4 & L5 & L6 & L7)
                                                        End If

                                                    End If

                                                    PlayerTiles(Player, I7).LETT = L7

                                                Loop Until I7 = 7

                                            End If

                                        End If
                                        PlayerTiles(Player, I6).LETT = L6

                                    Loop Until I6 = 7
                                End If
                            End If
                            PlayerTiles(Player, I5).LETT = L5

                        Loop Until I5 = 7
Here111:

                        PlayerTiles(Player, I4).LETT = L4

                    Loop Until I4 = 7

Here11:

                    PlayerTiles(Player, I3).LETT = L3

                Loop Until I3 = 7

Here1:

                PlayerTiles(Player, I2).LETT = L2

            Loop Until I2 = 7

Here2:
            PlayerTiles(Player, I1).LETT = L1

        Loop Until I1 = 7

    End Sub

    ''' <summary>
    ''' Loads the list for the current Language from the Words folder beside the executable, one
    ''' trimmed, upper-cased line per entry from Wrds(0), so entries compare in upper case.
    ''' </summary>
    Public Sub ReadWords()

        Dim SR As New System.IO.StreamReader _
            (Application.StartupPath & "\Words\" & Language & ".txt")
        MaxI = -1
        Do While SR.EndOfStream = False
            String1 = SR.ReadLine.Trim.ToUpper
            MaxI = MaxI + 1

            Wrds(MaxI) = String1

        Loop
        SR.Close()

        ' The last three loaded lines are left out of every search: ten lines give MaxI 9, then 6,
        ' so Wrds(7) to Wrds(9) are never probed. A file longer than 370,001 lines overruns Wrds
        ' and throws.
        MaxI = MaxI - 3

    End Sub

End Module
