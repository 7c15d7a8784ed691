''' <summary>
''' Shows the game's help text in a form and re-enables the main form's timer when the form is
''' closed. Loading builds the whole text in String1, section by section, and puts it in txtInstruct
''' in one assignment. Closing reads the shared Started flag and, only while it is True, sets
''' Main.Timer1.Enabled, so the main form's timer state is the one thing this form changes outside
''' itself.
''' </summary>
Public Class Instruct
    Private Sub Instruct_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The timer is re-enabled only while Started is True, so closing help before a game begins
        ' leaves Main.Timer1 as it was.
        If Started Then
            Main.Timer1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Runs once when the form loads. The four sections are joined first and the text box is set
    ''' only at the end.
    ''' </summary>
    Private Sub Instruct_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Plain = here, not &=, so any earlier content of String1 is replaced and repeated loads
        ' do not pile up text. This line must stay first. Each section ends with two vbCrLf, which
        ' leaves a blank line before the next heading.
        String1 = "Aim:" & vbCrLf & "The aim of the game is to score as many points as possible by " & _
                "creating words with the letters from your rack. Player 1 has green letters, and " & _
                "player 2 has yellow letters. Except for the first word, which must be on the first " & _
                "long radius, all words must cross other words or create other word(s) when " & _
                "placed next to words already on the board." & vbCrLf & vbCrLf
        ' Appends with &=, so the sections appear in the order written: aim, files, scoring, play.
        String1 &= "Files:" & vbCrLf & "To start a new game, select File, Start. Then select the " & _
            "type of game you want to play. You can play against another human, you can play " & _
            "against the computer, or you can watch the computer play itself. Select the language " & _
            "of the word list that you will play with. If you want the computer to give you " & _
            "suggested plays, select 'Give Suggestions'. You can play with 100 or 200 letters." & vbCrLf & vbCrLf
        ' The worked example follows the letters-before-words rule it states: W on double letter
        ' gives 4*2 = 8, plus 1 + 1 + 2 makes 12, and the double word space makes 24.
        String1 &= "Scoring:" & vbCrLf & "Red spaces are triple word spaces. Pink spaces are " & _
            "double word spaces. Cyan spaces are triple letter spaces. Light blue spaces are " & _
            "double letter spaces. Letters are multiplied before the words they are included in " & _
            "are multiplied. Premium spaces are not used after they have been covered by an " & _
            "existing word. A 50 point bonus is given if you use all seven of your letters. " & _
            "Example: On the first turn you play WORD. The W is on a light blue space and the " & _
            "D is on a pink space. The W is doubled first, and then the whole word is doubled to " & _
            "give a score of (4*2 + 1 + 1 + 2)*2 = 24. The game calculates your score " & _
            "automatically, and displays the score of the word you are making in the bottom " & _
            "right hand corner of the board. You cannot play your word unless its score is " & _
            "greater than 0. At the end of the game, whoever uses all of his letters when there " & _
            "are no more letters remaining, has the points from his opponent's letters added to " & _
            "his score and his opponent gets the points from his remaining letters subracted from " & _
            "his score." & vbCrLf & vbCrLf
        ' As the final section, it has no trailing vbCrLf, so the text ends on its last sentence.
        String1 &= "Play:" & vbCrLf & "To rotate the board, click on ‘>’, ‘>>’, ‘<’, or ’<<’. " & _
            "To shuffle your letters, click on ‘Shuff’. To move your letters around on the rack, click on the letter you want to move, then click on the letter " & _
            "you want to switch it with. To pass your turn without playing, click on ‘Pass’. To exchange some or " & _
            "all of your letters, and pass your turn, click on ‘Exch’. If there are four passes or exchanges in a row, " & _
            "the game will end. To put a word on the board, click on one of the spaces. To put a word in the " & _
            "counter-clockwise direction, click once. To put a word from the center out, click twice on the same space. " & _
            "Click on the letters you want to place on the board. To take back your letters without playing them, " & _
            "click on ‘Back’. To play your letters, click on ‘Play’. While the computer is working on its play, " & _
            "Please Wait will appear in the lower right hand corner of the board. The program will not respond while " & _
            "the computer is considering its move. Please note: the computer will play any legal word, even though it " & _
            "may be archaic, obscure, or vulgar. "
        ' The finished string is assigned in one step, so txtInstruct shows all four sections
        ' together.
        txtInstruct.Text = String1
    End Sub
End Class
