''' <summary>
''' Holds the program's shared state as module-level fields: per-language letter strings, letter
''' groups, fonts and brushes, board and rack arrays, the loaded word list with its search buffers,
''' and many scratch counters and coordinates. Routines pass data through these fields rather than
''' through parameters, so a routine that reuses a field such as String1, FirstI or I1 overwrites
''' whatever its caller stored there. Arrays are declared by upper bound, so each dimension has one
''' more slot than its number, and the rack search fills its arrays from index 1.
''' </summary>
Module GlobalVars
    ''' <summary>
    ''' One character per letter. The English string is 100 characters long, and its closing S and T
    ''' add to the earlier S and T runs, so a letter's count is not always the length of its run.
    ''' </summary>
    Public EnglishTiles As String = "AAAAAAAAABBCCDDDDEEEEEEEEEEEEFFGGGHHIIIIIIIIIJKLLLLMMNNNNNNOOOOOOOOPPQRRRRRRSSSSTTTTTTUUUUVVWWXYYZST"
    Public SpanishTiles As String = "AAAAAAAAAAAAAAABBCCCCCDDDDEEEEEEEEFGGHIIIIIIIIJLLLLMMMNNNNNNOOOOOOOOOOPPQRRRRRRRRRSSSSSSSSTTTTTUUUVZ"
    Public ChineseTiles As String = "AAAAAAAAAAABBCCDDEEEEEFGGGGGGGGHHHHHHHIIIIIIIIIIIIIIJJJKLLMNNNNNNNNNNNNNOOOOOPQRSSSTUUUUUUUUUWXXYYZZ"
    Public FrenchTiles As String = "AAAAAAAAAABCCCCDDEEEEEEEEEEEEEEEFGGHIIIIIIIIILLLLMMMNNNNNNNOOOOOOPPQRRRRRRRRRSSSSSSSSSSTTTTTTTUUUUVZ"
    Public GermanTiles As String = "AAAAAAABBCCCDDDEEEEEEEEEEEEEEEEEEEEFFGGGGHHHHHHIJKKLLLLMMMNNNNNNNNNOOPPRRRRRRRRSSSSSSSTTTTTTTUUUUVWZ"
    Public BackBrushes As System.Drawing.Brush = Brushes.White
    Public BackColor1 As System.Drawing.Brush = Brushes.Tan
    Public Started As Boolean = False
    Public Pts0 As String = "*"
    ''' <summary>
    ''' Pts1 to Pts10 together hold each of the 26 letters exactly once, so any letter is found in
    ''' only one of them; Pts0 holds only an asterisk.
    ''' </summary>
    Public Pts1 As String = "AEILNORSTU"
    Public Pts2 As String = "DG"
    Public Pts3 As String = "BCMP"
    Public Pts4 As String = "FHVWY"
    Public Pts5 As String = "K"
    Public Pts8 As String = "JX"
    Public Pts10 As String = "QZ"
    Public AlphaCharsX As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZ"
    ''' <summary>
    ''' Vowels and Consonants split the 26 letters between them, with Y among the consonants.
    ''' </summary>
    Public Vowels As String = "AEIOU"
    Public Consonants As String = "BCDFGHJKLMNPQRSTVWXYZ"
    Public LightsOn As Boolean = False
    Public ThickLines As Boolean = True

    ''' <summary>
    ''' Both dimensions are upper bounds, giving 81 by 3 and 8 by 3 slots.
    ''' </summary>
    Public Lets(80, 2) As Integer
    Public PutLets(7, 2) As Integer

    ''' <summary>
    ''' C1 to C11 each have 81 Spc slots, matching the second dimension of Board and Board2.
    ''' </summary>
    Public C1(80) As Spc
    Public C2(80) As Spc
    Public C3(80) As Spc
    Public C4(80) As Spc
    Public C5(80) As Spc
    Public C6(80) As Spc
    Public C7(80) As Spc
    Public C8(80) As Spc
    Public C9(80) As Spc
    Public C10(80) As Spc
    Public C11(80) As Spc


    Public Board(12, 80) As Spc
    Public Board2(11, 80) As Spc
    ''' <summary>
    ''' Indexed by player, then by slot. AllPossible reads slots 1 to 7 of row Player, treats a LETT
    ''' of a single space as empty, and blanks tiles only while it searches.
    ''' </summary>
    Public PlayerTiles(2, 7) As Tile
    Public Rack1(2, 7) As Tile
    Public Rack2(2, 7) As Tile

    Public words(30) As String
    Public BadWords(30) As String
    Public Scores(2, 2) As Integer

    ''' <summary>
    ''' AllPossible clears rows 1 to 7 and columns 1 to 10000, so it never resets row 0 or column 0.
    ''' </summary>
    Public WordsW(7, 10000) As String
    Public WDS(10) As String

    ''' <summary>
    ''' The word list from ReadWords, searched only up to MaxI; its 370,001 slots cap the length of
    ''' the word file.
    ''' </summary>
    Public Wrds(370000) As String

    Public WordsVert(7, 500) As PlayType2
    Public WordsHor(7, 500) As PlayType2
    ''' <summary>
    ''' CheckPrefix copies the entries sharing a three-letter prefix into slots 1 to NShortList,
    ''' stopping at 10000 so the run fits.
    ''' </summary>
    Public ShortList(10000) As String
    Public ShorterList(20000) As String
    Public Plays(50000) As PlayType
    Public Plays2(50000) As PlayType
    Public RangePlays(5000) As Integer

    Public Structure PlayType
        Dim ROW As Integer
        Dim COL As Integer
        Dim DIR As String
        Dim WRD As String
        Dim SCR As Integer
        Dim RANK As Integer
    End Structure

    Public Structure PlayType2
        Dim ROW As Integer
        Dim COL As Integer
        Dim WRD As String
        Dim SCR As Integer
    End Structure


    Public Structure Spc
        Dim LETT As String
        Dim VAL As String
        Dim PTS As Integer
        Dim USED As Boolean
        Dim PLAYER As Integer
    End Structure

    Public Structure Tile
        Dim LETT As String
        Dim PTS As Integer
    End Structure

    Public NumWDS As Integer
    Public Deduct As Integer
    Public WordCalc As String
    Public OneThere As Boolean
    Public Suggestions As Boolean
    Public RedrawNow As Boolean

    Public dirInfo As System.IO.DirectoryInfo        ' Specifies a directory.
    Public dirExists As Boolean      ' Specifies whether a directory exists.
    Public fInfo As System.IO.FileInfo           ' Specifies a file.
    Public FExists As Boolean       ' Specifies whether a file exists.
    Public dirName As String       ' Specifies a directory.
    Public FName As String         ' Specifies a file.
    Public Language As String
    ''' <summary>
    ''' A loop written as For I As Integer declares a local that hides this field, so AllPossible's
    ''' loops leave it unchanged.
    ''' </summary>
    Public I As Integer  'Global Counters
    Public J As Integer
    Public J2 As Integer
    Public J5 As Integer
    Public J6 As Integer
    Public J7 As Integer
    ''' <summary>
    ''' Round counter for CheckList and CheckPrefix, which stop once it passes 19.
    ''' </summary>
    Public Ct As Integer
    ''' <summary>
    ''' I1 to I7 and L1 to L7 hold AllPossible's slot and letter at each of its seven depths.
    ''' CheckList and CheckPrefix, which it calls inside those loops, do not write them.
    ''' </summary>
    Public I1 As Integer
    Public I2 As Integer
    Public I3 As Integer
    Public I4 As Integer
    Public I5 As Integer
    Public I6 As Integer
    Public I7 As Integer
    Public II As Integer
    Public L1 As String
    Public L2 As String
    Public L3 As String
    Public L4 As String
    Public L5 As String
    Public L6 As String
    Public L7 As String
    ''' <summary>
    ''' Highest Wrds index the searches probe. ReadWords sets it to the line count minus four, so a
    ''' list of fewer than four lines leaves it negative.
    ''' </summary>
    Public MaxI As Integer

    ''' <summary>
    ''' GraphOb1 draws on the board and GraphOb2 on the rack. Each drawing routine disposes the
    ''' Graphics held there before it makes a new one, and a routine that calls another draws on
    ''' through the field afterwards, never through a copy of its own.
    ''' </summary>
    Public GraphOb1 As Graphics
    Public GraphOb2 As Graphics
    Public Rect1 As Rectangle
    Public Wid As Integer
    Public Ht As Integer
    Public Col As Integer
    Public Row As Integer
    Public StartCol As Integer
    Public RowD As Integer
    Public XX As Integer
    Public YY As Integer
    Public XX2 As Integer
    Public YY2 As Integer
    Public XX3 As Integer
    Public YY3 As Integer
    Public XX4 As Integer
    Public YY4 As Integer
    Public X1 As Integer
    Public Y1 As Integer
    Public X2 As Integer
    Public Y2 As Integer
    Public X3 As Integer
    Public Y3 As Integer
    Public X4 As Integer
    Public Y4 As Integer
    Public Angle As Double
    Public SinAngle As Double
    Public CosAngle As Double
    Public SinAngle2 As Double
    Public CosAngle2 As Double
    ''' <summary>
    ''' Sizes are in pixels, so text keeps the same pixel height regardless of display scaling.
    ''' </summary>
    Public Font1 As Font = New System.Drawing.Font("arial", 16, FontStyle.Bold, GraphicsUnit.Pixel)
    Public Font2 As Font = New System.Drawing.Font("arial", 10, FontStyle.Regular, GraphicsUnit.Pixel)
    Public Font3 As Font = New System.Drawing.Font("arial", 24, FontStyle.Regular, GraphicsUnit.Pixel)
    Public Font4 As Font = New System.Drawing.Font("arial", 20, FontStyle.Regular, GraphicsUnit.Pixel)
    Public Font5 As Font = New System.Drawing.Font("arial", 12, FontStyle.Regular, GraphicsUnit.Pixel)
    Public Ch1 As Integer
    Public TilesUsed As String
    Public Pass As Integer
    ''' <summary>
    ''' Selects the PlayerTiles row that AllPossible searches and temporarily blanks.
    ''' </summary>
    Public Player As Integer
    Public PlayerX As Integer
    Public CurRow As Integer
    Public CurCol As Integer
    Public LastRow As Integer
    Public LastCol As Integer
    Public Last As Integer
    Public LRow As Integer
    Public FRow As Integer
    Public LCol As Integer
    Public FCol As Integer
    Public AtRow As Integer
    Public AtCol As Integer
    Public L1Row As Integer
    Public F1Row As Integer
    Public L1Col As Integer
    Public F1Col As Integer
    Public L11Col As Integer
    Public F11Col As Integer
    Public FCol0 As Integer
    Public LCol0 As Integer
    Public FRow0 As Integer
    Public LRow0 As Integer
    Public Row2 As Integer
    Public Row3 As Integer
    Public Row4 As Integer
    Public Row5 As Integer
    Public Row6 As Integer
    Public Row7 As Integer
    Public Col2 As Integer
    Public Col3 As Integer
    Public Col4 As Integer
    Public Col5 As Integer
    Public Col6 As Integer
    Public Col7 As Integer
    Public Col1 As Integer
    Public Row1 As Integer
    Public LCol01 As Integer
    Public Fcol01 As Integer
    Public Row22 As Integer
    ''' <summary>
    ''' Scratch strings: ReadWords, CheckList and CheckPrefix overwrite String1, and the two
    ''' searches keep their target in String2.
    ''' </summary>
    Public String1 As String
    Public String2 As String
    Public String3 As String
    Public String101 As String
    Public LetIn As Boolean
    Public Turn As Integer
    Public Level As Integer
    Public Changed As Boolean
    Public Response As Integer
    Public Response2 As Integer
    Public MyResult As DialogResult
    Public FileName As String
    Public SavedName As String
    Public EndIn As Boolean
    Public CurScore As Integer
    Public WordScore As Integer
    Public Score As Integer
    Public RowCol As String
    Public AlongRow As String
    Public AlongCol As String
    Public GameOver As Boolean
    Public OffsetX As Integer
    Public OffsetY As Integer
    Public PicWid As Integer
    Public PicHt As Integer
    Public TilesLeft As Integer
    Public NumLets As Integer
    Public WordHor As String
    Public WordVer As String
    Public DataFileName As String
    Public NumWords As Integer
    Public NumBadWords As Integer
    ''' <summary>
    ''' Search bounds shared by CheckList and CheckPrefix. After a successful CheckPrefix, FirstI
    ''' and LastI bracket the matching run in Wrds and CurrI is the entry first found.
    ''' </summary>
    Public FirstI As Integer
    Public LastI As Integer
    Public CurrI As Integer
    Public PrevI As Integer
    Public ValidPlay As Boolean
    Public Name1 As String
    Public Name2 As String
    Public StringDate As String
    ''' <summary>
    ''' AllPossible sets NWords1 to NWords7 to zero before each search.
    ''' </summary>
    Public NWords1 As Integer
    Public NWords2 As Integer
    Public NWords3 As Integer
    Public NWords4 As Integer
    Public NWords5 As Integer
    Public NWords6 As Integer
    Public NWords7 As Integer
    Public NWords1Vert As Integer
    Public NWords2Vert As Integer
    Public NWords3Vert As Integer
    Public NWords4Vert As Integer
    Public NWords5Vert As Integer
    Public NWords6Vert As Integer
    Public NWords7Vert As Integer
    ''' <summary>
    ''' Number of entries in ShortList counted from slot 1, at most 10000.
    ''' </summary>
    Public NShortList As Integer
    Public NShorterList As Integer
    Public Leng As Integer
    Public MaxScr As Integer
    Public PlayI As Integer
    Public WordIn As Boolean
    Public PrefixIn As Boolean
    Public MaxScore As Integer
    Public MinScore As Integer
    Public Seconds As Integer
    Public CurLet As Integer
    Public NewLet As Integer
    Public StartDirection As Integer
    Public DrawYellow As Boolean
    Public RangePlayNum As Integer
    Public LastCurCol As Integer
    Public LastCurRow As Integer
    Public NumSpaces As Integer
    Public TrueIn As Boolean
    Public Fact As Integer
    Public Off As Integer
    Public OffDir As Integer
    Public LeaveOut As Boolean
    Public SIn As Boolean
    Public JIn As Boolean
    Public XIn As Boolean
    Public QIn As Boolean
    Public ZIn As Boolean
    Public Rad As Integer
    Public RadDir As Integer
    Public TakeOutSome As Boolean
    Public NumVowels As Integer
    Public NumConsonants As Integer
    Public NumLoops As Integer
    Public NumPutLets As Integer
    Public Triple As Boolean
    Public PlayRec As PlayType
    Public Play1 As PlayType
    Public PlayNum As Integer
    Public PlayNum2 As Integer
End Module
