''' <summary>
''' Drives the records window over a file the tests write. Record builds one game's nine fields,
''' stored one per line; OpenRecords writes three games and loads them into a shown window; Order
''' reads the first names back, so sorts, delete marks and OK or cancel can be checked against the
''' display and the saved file.
''' </summary>
Public Class RecordsTests
    Inherits GameTest

    Private Shared Function Record(ByVal Name1 As String, ByVal Score1 As Integer, ByVal Name2 As String, ByVal Score2 As Integer, _
                                   ByVal Letters As Integer, ByVal Level As Integer, ByVal Language As String, ByVal Suggestions As Boolean) As String()
        Return {Name1, Score1.ToString, Name2, Score2.ToString, Letters.ToString, Level.ToString, "1/2/2026", Language, Suggestions.ToString}
    End Function

    Private Function OpenRecords() As Records
        ' Three records make 27 lines, in the order BOB, AMY, CAL.
        IO.File.WriteAllLines(RecordsFile, Record("BOB", 120, "Computer 2", 150, 100, 2, "E", True) _
            .Concat(Record("AMY", 300, "ZED", 90, 200, 0, "S", False)) _
            .Concat(Record("CAL", 200, "Computer 4", 250, 100, 4, "F", True)).ToArray())
        Dim Window As Records = RecordsWindow
        Window.Show()
        Raise(Window, "butLoad_Click")
        Return Window
    End Function

    ''' <summary>The first names of the shown records, in their order.</summary>
    Private Shared Function Order(ByVal Window As Records) As String
        ' Lines over ten characters are record rows; the first name sits in the 12 characters from
        ' column 6, after the delete mark.
        Return String.Join(" ", Window.txtRec.Lines.Where(Function(Line) Line.Length > 10).Select(Function(Line) Line.Substring(6, 12).Trim()))
    End Function

    <Fact>
    Public Sub RecordsLoadSortDeleteAndSave()
        Dim Window As Records = OpenRecords()
        Assert.Equal("BOB AMY CAL", Order(Window))
        ' Names, language, level and letters sort ascending, scores descending and suggestions
        ' True first; for example Score1 gives AMY 300, CAL 200, BOB 120.
        Dim Sorts As New Dictionary(Of String, String) From {
            {"butPlayer1_Click", "AMY BOB CAL"}, {"butSugs_Click", "BOB CAL AMY"},
            {"butLevel_Click", "AMY BOB CAL"}, {"butLetters_Click", "BOB CAL AMY"},
            {"butScore1_Click", "AMY CAL BOB"}, {"butPlayer2_Click", "BOB CAL AMY"},
            {"butScore2_Click", "CAL BOB AMY"}, {"butLanguage_Click", "BOB CAL AMY"}}
        For Each Sort In Sorts
            Raise(Window, Sort.Key)
            Assert.Equal(Sort.Value, Order(Window))
        Next
        ' After the language sort the order is BOB CAL AMY, so record 2 marks CAL.
        Inputs.Enqueue("2")
        Raise(Window, "butDelete_Click")
        Assert.StartsWith("D", Window.txtRec.Lines(1))
        Raise(Window, "butOK_Click")
        Assert.Contains("DELETE forever the records marked with a 'D'?", Messages)
        Assert.True(Window.IsDisposed)
        Dim Lines() As String = IO.File.ReadAllLines(RecordsFile)
        Assert.Equal(18, Lines.Length)
        Assert.Equal({"BOB", "AMY"}, {Lines(0), Lines(9)})
    End Sub

    <Fact>
    Public Sub UndeleteAndCancelKeepEveryRecord()
        Dim Window As Records = OpenRecords()
        Dim Before() As String = IO.File.ReadAllLines(RecordsFile)
        Raise(Window, "butDelAll_Click")
        Assert.All(Window.txtRec.Lines.Take(3), Sub(Line) Assert.StartsWith("D", Line))
        Raise(Window, "butUnDelAll_Click")
        Assert.All(Window.txtRec.Lines.Take(3), Sub(Line) Assert.StartsWith(" ", Line))
        Inputs.Enqueue("3")
        Raise(Window, "butDelete_Click")
        Inputs.Enqueue("3")
        Raise(Window, "butUndelete_Click")
        Assert.StartsWith(" ", Window.txtRec.Lines(2))
        Raise(Window, "butOK_Click")
        ' With no marks left, OK closes without asking and the file is unchanged.
        Assert.DoesNotContain("DELETE forever the records marked with a 'D'?", Messages)
        Assert.Equal(Before, IO.File.ReadAllLines(RecordsFile))
        Window = OpenRecords()
        Raise(Window, "butDelAll_Click")
        Raise(Window, "butCancel_Click")
        Assert.Equal(Before, IO.File.ReadAllLines(RecordsFile))
    End Sub

    <Fact>
    Public Sub DeletingEveryRecordKeepsOne()
        Dim Window As Records = OpenRecords()
        Raise(Window, "butDelAll_Click")
        Raise(Window, "butOK_Click")
        Assert.Contains("One record will be left. (Cannot delete all the records.)", Messages)
        ' The one record kept is the first in the file.
        Assert.Equal(Record("BOB", 120, "Computer 2", 150, 100, 2, "E", True), IO.File.ReadAllLines(RecordsFile))
    End Sub

    <Fact>
    Public Sub ACorruptedRecordsFileIsReplacedAndTheNextGameIsRecorded()
        ' Ten X lines do not load as records, so the file is reported and replaced with an empty
        ' one.
        IO.File.WriteAllLines(RecordsFile, Enumerable.Repeat("X", 10))
        Dim Window As Records = RecordsWindow
        Window.Show()
        Raise(Window, "butLoad_Click")
        Assert.Contains("Records file has been corrupted.", Messages)
        Assert.Equal("There are no records to show.", Window.txtRec.Text)
        ' The new empty file is not left open: it opens for writing at once.
        Using New IO.FileStream(RecordsFile, IO.FileMode.Append, IO.FileAccess.Write, IO.FileShare.Read)
        End Using
        ' Names, language and tile set are assigned by hand so SaveScores can run without a played
        ' game; one record of nine lines follows.
        Name1 = "P1" : Name2 = "P2" : Language = "English" : TilesUsed = EnglishTiles
        Game.SaveScores()
        Assert.Equal(9, IO.File.ReadAllLines(RecordsFile).Length)
    End Sub

    <Fact>
    Public Sub ARecordsFileLongerThanTheArrayStillLoads()
        ' 19998 records are 179982 lines; ReadFiles runs on a background thread so a hang fails
        ' the 30-second join instead of blocking the run.
        IO.File.WriteAllLines(RecordsFile, Enumerable.Range(1, 19998).SelectMany(Function(N) Record("BOB", N, "AMY", 1, 100, 0, "E", False)))
        Dim Window As Records = RecordsWindow
        Dim Loading As New Threading.Thread(AddressOf Window.ReadFiles) With {.IsBackground = True}
        Loading.Start()
        Assert.True(Loading.Join(30000))
    End Sub

    <Fact>
    Public Sub WithoutARecordsFileTheWindowSaysSo()
        Dim Window As Records = RecordsWindow
        Window.Show()
        Raise(Window, "butLoad_Click")
        ' The missing file gives exactly this one message.
        Assert.Equal({"Records file does not exist."}, Messages)
        Assert.Equal("There are no records to show.", Window.txtRec.Text)
    End Sub

End Class
