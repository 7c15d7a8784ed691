Imports System.Reflection

' The game keeps its state in shared fields and draws through one display: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Base of the tests that drive the game's forms. MsgBox and InputBox are answered by a WinForms
''' timer on the test's own thread, which ticks inside the dialog's modal loop: it records the
''' message, types the next queued input into an InputBox and clicks Yes or OK. The saved game and
''' the records file start out absent, and the forms are closed after each test.
''' </summary>
Public MustInherit Class GameTest
    Implements IDisposable

    Protected ReadOnly Messages As New List(Of String)
    Protected ReadOnly Inputs As New Queue(Of String)
    Private WithEvents Answerer As New Timer With {.Interval = 20}
    ''' <summary>Called with each message while its MsgBox is still shown.</summary>
    Protected WhileShown As Action(Of String)

    Protected Shared ReadOnly ScoresFolder As String = IO.Path.Combine(Application.StartupPath, "Scores")
    Protected Shared ReadOnly GameFile As String = IO.Path.Combine(ScoresFolder, "Game.txt")
    Protected Shared ReadOnly RecordsFile As String = IO.Path.Combine(ScoresFolder, "Scores1.txt")

    Public Sub New()
        For Each FileX As String In IO.Directory.GetFiles(ScoresFolder)
            IO.File.Delete(FileX)
        Next
        Started = False
        Answerer.Start()
    End Sub

    Protected ReadOnly Property Game As Main
        Get
            Return Global.Wheel_of_Words_2.My.MyProject.Forms.Main
        End Get
    End Property

    Protected ReadOnly Property StartMenu As Menu1
        Get
            Return Global.Wheel_of_Words_2.My.MyProject.Forms.Menu1
        End Get
    End Property

    Protected ReadOnly Property RecordsWindow As Records
        Get
            Return Global.Wheel_of_Words_2.My.MyProject.Forms.Records
        End Get
    End Property

    Private Sub Answerer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Answerer.Tick
        For Each Dialog As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If Not Dialog.Modal Then Continue For
            Dim Text As FieldInfo = Dialog.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            Dim Box As TextBox = Dialog.Controls.OfType(Of TextBox)().FirstOrDefault()
            If Text IsNot Nothing Then
                Messages.Add(CStr(Text.GetValue(Dialog)))
                WhileShown?.Invoke(Messages.Last())
                Dialog.DialogResult = If(Dialog.Controls.OfType(Of Button)().Any(Function(B) B.Text = "Yes"), DialogResult.Yes, DialogResult.OK)
            ElseIf Box IsNot Nothing Then
                Messages.Add(Dialog.Controls.OfType(Of Label)().First().Text)
                Box.Text = If(Inputs.Count > 0, Inputs.Dequeue(), "")
                Dialog.DialogResult = DialogResult.OK
            End If
        Next
    End Sub

    ''' <summary>Calls a form's event handler by name, as its control would.</summary>
    Protected Shared Sub Raise(ByVal Target As Object, ByVal Handler As String, Optional ByVal e As EventArgs = Nothing)
        Target.GetType().GetMethod(Handler, BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance) _
            .Invoke(Target, New Object() {Nothing, If(e, EventArgs.Empty)})
    End Sub

    Protected Shared Function Click(ByVal X As Integer, ByVal Y As Integer) As MouseEventArgs
        Return New MouseEventArgs(MouseButtons.Left, 1, X, Y, 0)
    End Function

    ''' <summary>Runs the message loop until Done is true or the time is up.</summary>
    Protected Shared Sub Pump(ByVal Done As Func(Of Boolean), Optional ByVal Milliseconds As Integer = 3000)
        Dim Clock As Stopwatch = Stopwatch.StartNew()
        Do Until Done() OrElse Clock.ElapsedMilliseconds > Milliseconds
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>Shows the program's window, as at start-up, and runs its timers until Done.</summary>
    Protected Sub StartProgram(ByVal Done As Func(Of Boolean))
        Game.Show()
        Pump(Done)
    End Sub

    ''' <summary>
    ''' Starts the program's window, which opens the Start Menu when no game is saved, and starts a
    ''' game there with the given choices checked; the names asked for are P1 and P2.
    ''' </summary>
    Protected Sub NewGame(ByVal ParamArray Choices() As RadioButton)
        StartProgram(Function() StartMenu.Visible)
        For Each Choice As RadioButton In Choices
            Choice.Checked = True
        Next
        Inputs.Enqueue("P1")
        Inputs.Enqueue("P2")
        Raise(StartMenu, "butOK_Click")
        ' From here on the bag and the computer draw the same numbers on every run.
        Rnd(-1)
        Randomize(7)
        Inputs.Clear()
        Messages.Clear()
    End Sub

    ''' <summary>Clicks the board on the cell at ring RowX, column ColX, as the wheel is drawn.</summary>
    Protected Sub ClickCell(ByVal RowX As Integer, ByVal ColX As Integer)
        Dim Radians As Double = (ColX - StartCol) * 4.5 * Math.PI / 180
        Raise(Game, "pnlBoard_MouseClick", Click(CInt(380 + 35 * RowX * Math.Sin(Radians)), CInt(15 + 35 * RowX * Math.Cos(Radians))))
    End Sub

    ''' <summary>Clicks the rack on each of the slots in turn.</summary>
    Protected Sub ClickRack(ByVal ParamArray Slots() As Integer)
        For Each Slot As Integer In Slots
            Raise(Game, "pnlRack_MouseClick", Click(28 + 36 * (Slot - 1), 18))
        Next
    End Sub

    ''' <summary>Puts Letters on Player's rack, slot 1 onwards, with their points.</summary>
    Protected Shared Sub SetRack(ByVal PlayerX As Integer, ByVal Letters As String)
        For Slot As Integer = 1 To 7
            Dim Letter As String = If(Slot <= Letters.Length, Letters.Substring(Slot - 1, 1), " ")
            PlayerTiles(PlayerX, Slot).LETT = Letter
            PlayerTiles(PlayerX, Slot).PTS = PointsOf(Letter)
        Next
    End Sub

    Protected Shared Function PointsOf(ByVal Letter As String) As Integer
        If Letter = " " Then Return 0
        Dim Sets() As String = {Pts0, Pts1, Pts2, Pts3, Pts4, Pts5, Pts8, Pts10}
        Dim Values() As Integer = {0, 1, 2, 3, 4, 5, 8, 10}
        Return Values(Array.FindIndex(Sets, Function(S) S.Contains(Letter)))
    End Function

    Protected Shared Function Rack(ByVal PlayerX As Integer) As String
        Return String.Concat(Enumerable.Range(1, 7).Select(Function(Slot) PlayerTiles(PlayerX, Slot).LETT))
    End Function

    ''' <summary>The letters of Tiles in alphabetical order, without the spaces.</summary>
    Protected Shared Function Sorted(ByVal Tiles As String) As String
        Return String.Concat(Tiles.Replace(" ", "").OrderBy(Function(C) C))
    End Function

    ''' <summary>The letters on the board along the cells of Play.</summary>
    Friend Shared Function BoardWord(ByVal Play As PlayType) As String
        Dim Letters As String = ""
        For Index As Integer = 0 To Play.WRD.Length - 1
            If Play.DIR = "V" Then
                Letters &= Board(Play.ROW + Index, Play.COL).LETT
            Else
                Letters &= Board(Play.ROW, (Play.COL + Index * Factor(Play.ROW) - 1) Mod 80 + 1).LETT
            End If
        Next
        Return Letters
    End Function

    Protected Shared Function BagCount() As Integer
        Return TilesUsed.Count(Function(C) C <> " "c)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Answerer.Stop()
        Started = False
        Global.Wheel_of_Words_2.My.MyProject.Forms.Menu1 = Nothing
        Global.Wheel_of_Words_2.My.MyProject.Forms.Records = Nothing
        Global.Wheel_of_Words_2.My.MyProject.Forms.Instruct = Nothing
        Global.Wheel_of_Words_2.My.MyProject.Forms.Main = Nothing
    End Sub

End Class
