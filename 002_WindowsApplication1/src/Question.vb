' Runs one timed multiple-choice vocabulary drill round after another on a form with up to 32
' answer buttons. newword picks a word from the shared gameflash data and shows it in one form
' (the clue). It fills the buttons with lookalike wrong answers and the right one, in another
' form, and starts the countdown. Each button click, and the timer at zero, goes to answered,
' which updates the shared word scores and the replay file and then calls newword again. The form
' closes after the requested number of questions.
Imports WindowsApplication1.gameflash

Public Class Question
    ''' <summary>
    ''' Slots 1..32 hold Button1..Button32, filled in Question_Load; slot 0 is not used.
    ''' </summary>
    Private butt(32) As Control
    Dim answer As String
    Dim answernum As Integer
    ''' <summary>
    ''' Type numbers 1, 2 and 3 pick DataK, DataH and DataE in wordbytype; the clue, answer and hint
    ''' each use a different one.
    ''' </summary>
    Dim cluetype, anstype, hinttype As Integer
    ''' <summary>
    ''' Counts timer ticks; the countdown label drops by one on every tenth tick.
    ''' </summary>
    Dim ttick As Integer = 0
    Dim defaultbfont As Font
    Public Terminate As Boolean = True ' Program should exit after Question()
    Dim selectedbutton As Integer = -1
    Dim questionbuttons As Integer = 16
    Dim highlightedbutton As Integer = 0
    Dim myquestions As Integer ' Questions left
    Dim myforcedanswer As Integer ' Forced answer
    ''' <summary>
    ''' Flip-flop flag for newword: -1 means the next question takes a fresh word, and 0 means the
    ''' previous word is reused with its types rotated.
    ''' </summary>
    Private FirstQuestion As Integer = -1
    Dim Thread1 As System.Threading.Thread
    Public myscore As Integer
    ''' <summary>
    ''' Maps a type number to the matching shared array entry for word i; any other type gives "".
    ''' </summary>
    Private Function wordbytype(ByVal i As Integer, ByVal typenum As Integer) As String
        Select Case typenum
            Case 1
                Return DataK(i)
            Case 2
                Return DataH(i)
            Case 3
                Return DataE(i)
            Case Else
                Return ""
        End Select
    End Function

    ''' <summary>
    ''' Sets the form size for 8, 16 or 32 buttons and hides all buttons; the timer shows them again
    ''' once the countdown reaches 24.
    ''' </summary>
    Private Sub sizeme()
        If questionbuttons = 8 Then
            Me.Width = 294
            Me.Height = 235
        End If
        ' 16 and 32 buttons add two seconds to the time newword set, which keeps the 5 seconds of
        ' a marked example.
        If questionbuttons = 16 Then
            Me.Width = 294
            Me.Height = 351
            LblTime.Text = Val(LblTime.Text) + 2
        End If
        If questionbuttons = 32 Then
            Me.Width = 589
            Me.Height = 351
            LblTime.Text = Val(LblTime.Text) + 2
        End If
        ' Subtracting (20 - score) when the score is above 20 adds time: with a score of 25 the
        ' label goes up by 5.
        If gameflash.DataScore(answernum) > 20 Then
            LblTime.Text = CInt(Val(LblTime.Text) - (20 - gameflash.DataScore(answernum)))
        End If
        For i = 1 To 32
            butt(i).Visible = False
        Next
    End Sub

    ''' <summary>
    ''' Builds a complete question for the word answernum and starts its countdown; it is called
    ''' from Question_Load and after each correct answer.
    ''' </summary>
    Private Sub newword()
        highlightedbutton = 0
        selectedbutton = -1
        Me.SuspendLayout()

        Dim it As Integer
        Dim i, icase As Integer
        Dim exit1 As Boolean
        Dim i2 As Integer
        Dim loc1, loc2 As Integer
        Dim tmp As String

        Do
            TmrCountDown.Enabled = False
            LblTime.Visible = True
            LblTime.Text = 25

            gameflash.colorlabel(LblQuestion)
            gameflash.colorlabel(LblTime)

            ttick = 0

            ' In language mode 1, every second question reuses the last word: the old answer type
            ' becomes the clue and the old hint type becomes the answer.
            If FirstQuestion = -1 And gameflash.mylanguage = 1 Then
                it = answernum
                FirstQuestion = 0
                loc2 = anstype
                anstype = hinttype
                cluetype = loc2

            Else
                FirstQuestion = -1
                cluetype = Int(Rnd() * 3 + 1) ' Pick clue
                ' loc1 chooses how an excluded type is remapped: language 2 never uses type 1 and
                ' language 3 never uses type 2, so either could turn into type 3.
                loc1 = Int(Rnd() * 2) + 1
                If loc1 = 1 Then
                    If gameflash.mylanguage = 2 And cluetype = 1 Then cluetype = 2
                    If gameflash.mylanguage = 3 And cluetype = 2 Then cluetype = 1
                Else
                    If gameflash.mylanguage = 2 And cluetype = 1 Then cluetype = 3
                    If gameflash.mylanguage = 3 And cluetype = 2 Then cluetype = 3
                End If
                anstype = cluetype
                Do ' Pick answer type until different from clue
                    anstype = Int(Rnd() * 3 + 1)
                    If loc1 = 1 Then
                        If gameflash.mylanguage = 2 And anstype = 1 Then anstype = 2
                        If gameflash.mylanguage = 3 And anstype = 2 Then anstype = 1
                    Else
                        If gameflash.mylanguage = 2 And anstype = 1 Then anstype = 3
                        If gameflash.mylanguage = 3 And anstype = 2 Then anstype = 3
                    End If
                Loop Until anstype <> cluetype
                ' The hint type is the one type of 1..3 left over; for example, clue 1 and answer
                ' 3 give hint 2.
                hinttype = 1
                ' Choose hint type
                While hinttype = anstype Or hinttype = cluetype
                    hinttype = hinttype + 1
                End While

                If myforcedanswer <= 0 Then
                    ' Pick RANDOM answer
                    it = Int(Rnd() * (MaxData + 1))

                    i = 0
                    icase = 0
                    i2 = 0
                    exit1 = False

                    ' Keeps drawing random words until one passes the difficulty filter, and gives
                    ' up after 500 draws.
                    Do
                        icase = icase + 1 ' Counter for changing difficulty
                        i2 = i2 + 1
                        ' Every retestbias draws, i goes up by one, which loosens the filter in
                        ' the else branch below.
                        If icase >= retestbias Then
                            icase = 0    ' Cause case change
                            i = i + 1
                        End If

                        it = Int(Rnd() * (MaxData + 1)) ' choose answer

                        If minprob > -30 Then ' for rated words
                            If DataScore(it) > maxprob Or DataScore(it) < minprob Then
                                exit1 = False
                            Else
                                exit1 = True
                            End If
                        Else
                            ' When retestbias > 0, a word is rejected while its score is at least
                            ' -(20 - i). Scores are clamped at -20, so at i = 0 every word is
                            ' rejected, at i = 1 only -20 passes, and at i = 2 scores of -20 and
                            ' -19 pass. Once i reaches MaxData/20, any word passes.
                            If (i < MaxData / 20) And (DataScore(it) >= (0 - (20 - i)) And retestbias > 0) Then
                                exit1 = False
                            Else
                                exit1 = True
                            End If
                        End If
                        If i2 = 500 Then exit1 = True
                    Loop Until exit1
                Else
                    it = myforcedanswer
                End If
                answernum = it
            End If ' REAL END OF FLIP FLOP FOR 50% MIXING

            If answernum < 0 Then
                answernum = Int(Rnd() * (MaxData + 1))
            End If

            ' Better-known words get more choices: a score above 5 gives 16 buttons, and a score
            ' above 10 gives 32.
            questionbuttons = 8
            If gameflash.DataScore(it) > 5 Then questionbuttons = 16
            If gameflash.DataScore(it) > 10 Then questionbuttons = 32
            answer = wordbytype(it, anstype)
            For i = 1 To questionbuttons
                gameflash.colorlabel(butt(i))
                butt(i).BackColor = Color.Black
                butt(i).Text = findbadanswer(answer)
            Next

            gameflash.colorlabel(lblScore)

            ' With a 50% chance, each wrong answer takes half its text from the right answer.
            ' Assigning to the Integer loc1 rounds Len/2 to the nearest even number, so a length
            ' of 4 keeps 2 characters from each word.
            If Int(Rnd() * 2) = 1 And anstype < 3 And Len(answer) > 1 Then
                If Int(Rnd() * 2) = 1 Then
                    For i = 1 To questionbuttons
                        loc1 = Len(answer) / 2
                        butt(i).Text = leftstr(butt(i).Text, loc1) + rightstr(answer, Len(answer) - loc1)
                    Next
                Else
                    For i = 1 To questionbuttons
                        loc1 = Len(answer) / 2
                        butt(i).Text = leftstr(answer, loc1) + rightstr(butt(i).Text, Len(answer) - loc1)
                    Next
                End If
            Else
                ' Otherwise, with a 1-in-3 chance, each wrong answer becomes the right answer with
                ' only the letter at loc1 taken from itself. For example, answer "abcd", loc1 = 3
                ' and wrong word "wxyz" give "abyd".
                If Int(Rnd() * 3) = 1 And anstype < 3 And Len(answer) > 1 Then
                    loc1 = Int(Rnd() * Len(answer) + 1) ' pick letter
                    For i = 1 To questionbuttons
                        butt(i).Text = leftstr(answer, loc1 - 1) + Mid(butt(i).Text, loc1, 1) + rightstr(answer, Len(answer) - loc1)
                    Next
                End If
            End If

            LblQuestion.Text = wordbytype(it, cluetype)
            ' The text taken from DataEg is cut by leftstr to 38 characters. If it contains the
            ' clue, a 1-in-3 chance shows it with the clue inside << >> and adds 5 to the time.
            tmp = leftstr(RalnoVelGetItem(DataEg(it), vbTab, 0), 38)
            If InStr(tmp, LblQuestion.Text) > 0 And Int(Rnd() * 3) = 1 Then
                LblQuestion.Text = Replace(tmp, LblQuestion.Text, "<<" & LblQuestion.Text & ">>")
                LblTime.Text = CInt(LblTime.Text + 5)
                LblQuestion.ForeColor = Color.White
                LblQuestion.BringToFront()
            End If

            If Len(LblQuestion.Text) <= 10 Then
                LblQuestion.Font = New Font("Microsoft Sans Serif", 16)
            Else
                If Len(LblQuestion.Text) <= 20 Then
                    LblQuestion.Font = New Font("Microsoft Sans Serif", 12)
                Else
                    LblQuestion.Font = New Font("Microsoft Sans Serif", 10)
                End If
            End If

            ' The right answer overwrites one random slot, and the ascending sort below then moves
            ' it, so its final place depends only on text order.
            loc1 = Int(Rnd() * questionbuttons) + 1 ' place right answer randomly
            butt(loc1).Text = answer ' place right answer randomly

            lblScore.Text = "Score:" & DataScore(it)

            ' Exchange sort: each later button whose text is smaller than the text at i is swapped
            ' into slot i, which gives ascending order.
            For i = 1 To questionbuttons
                For i2 = i To questionbuttons
                    If butt(i).Text > butt(i2).Text Then
                        tmp = butt(i).Text
                        butt(i).Text = butt(i2).Text
                        butt(i2).Text = tmp
                    End If
                Next
            Next

            ' Re-size text font if necessary
            For i = 1 To questionbuttons
                If Len(butt(i).Text) <= 8 And anstype = 1 Then
                    butt(i).Font = New Font("Microsoft Sans Serif", 12)
                Else
                    butt(i).Font = New Font("Microsoft Sans Serif", 8.25)
                End If
            Next

            TmrCountDown.Enabled = True
        Loop While answer = wordbytype(answernum, cluetype)
        sizeme()

        Me.ResumeLayout()

        ' Starts gameflash.findeg on a new thread for this word only when threadans is -1 and
        ' nothreads is 0, so at most one request is started from here while threadans is taken.
        If gameflash.threadans = -1 And gameflash.nothreads = 0 Then
            gameflash.threadans = answernum
            Thread1 = New System.Threading.Thread(AddressOf gameflash.findeg)
            Thread1.Start()
        End If

        Me.Text = "GameFlash! Score:" & myscore & "... " & myquestions & " to go... WordScore:" & gameflash.DataScore(answernum)
    End Sub

    ''' <summary>
    ''' Picks a random word of the answer type, with the same length as the right answer unless the
    ''' type is 3, and then shapes it with makesimilar.
    ''' </summary>
    Private Function findbadanswer(ByVal lin As String)
        Dim it As Integer
        Dim returner As Object
        Do
            it = Int(Rnd() * (MaxData + 1))
            returner = wordbytype(it, anstype)

        Loop Until (Len(returner) = Len(wordbytype(answernum, anstype))) Or anstype = 3
        returner = makesimilar(wordbytype(answernum, 1), wordbytype(answernum, 2), returner, anstype, cluetype)
        Return returner
    End Function

    ''' <summary>
    ''' Handles a button choice, or "" from the timer, and compares the text with answer. butt2 is
    ''' the clicked button; it is Nothing when the timer calls this method.
    ''' </summary>
    Private Sub answered(ByVal lin As String, Optional ByRef butt2 As Control = Nothing)
        Dim it As Integer
        If lin = answer Then ' Idiot-proof that you actually answer here

            myquestions = myquestions - 1 ' timer thingie
            ' myscore gains the seconds left. The shared DataScore is adjusted as follows: 15 or
            ' more left gives +1, 1 to 14 left gives -3 and logs the word with "??", and 0 left
            ' gives -7 and logs it with "**".
            myscore = myscore + Val(LblTime.Text)

            questions = questions + 1
            it = 0
            If Val(LblTime.Text) > 0 Then
                Score = Score + Val(LblTime.Text)
                If Val(LblTime.Text) < 15 Then
                    answers = answers & "?? " & DataK(answernum) & " (" & DataH(answernum) & ") : " & DataE(answernum) & vbCrLf
                    DataScore(answernum) = DataScore(answernum) - 3
                    it = it - 3
                Else
                    DataScore(answernum) = DataScore(answernum) + 1
                    it = it + 1
                End If
            Else
                DataScore(answernum) = DataScore(answernum) - 7
                it = it - 7
                answers = answers & "** " & DataK(answernum) & " (" & DataH(answernum) & ") : " & DataE(answernum) & vbCrLf
            End If

            ' Scores never stay below -20; the filter in newword relies on this floor.
            If DataScore(answernum) < -20 Then DataScore(answernum) = -20

            ' Appends "word\change\newscore" to the replay file as Unicode; for example, a slow
            ' answer writes a change of -3.
            Dim sw As New System.IO.StreamWriter(wordfile & ".replay", True, System.Text.Encoding.Unicode)
            sw.WriteLine(DataK(answernum) & "\" & it & "\" & DataScore(answernum))
            sw.Close()

            ' Only when the question count reaches zero is Terminate cleared before the form
            ' closes.
            If myquestions = 0 Then
                Terminate = False
                Me.Close()
                Exit Sub
            End If
            newword()
        Else
            ' A wrong click with more than 10 left costs 10 and marks that button red. For
            ' example, 12 left drops to 2, and a second wrong click then zeroes the time and
            ' reveals every button.
            If Val(LblTime.Text) > 10 And butt2 IsNot Nothing Then
                LblTime.Text = Val(LblTime.Text) - 10
                butt2.ForeColor = Color.Black
                butt2.BackColor = Color.Red
            Else
                ' At zero time, the right button turns green and the rest turn red. The round
                ' moves on only when the green button is clicked, which then counts as a 0-time
                ' answer (-7).
                LblTime.Text = "0"
                For i = 1 To questionbuttons
                    butt(i).ForeColor = Color.Black
                    If butt(i).Text = answer Then
                        butt(i).BackColor = Color.LightGreen
                    Else
                        butt(i).BackColor = Color.Red
                    End If
                Next

            End If
        End If
    End Sub



    ''' <summary>
    ''' Saves the form position so the next Question form can reuse it.
    ''' </summary>
    Private Sub Question_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        gameflash.qformx = Me.Location.X
        gameflash.qformy = Me.Location.Y
    End Sub

    Private Sub Question_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim i As Integer

        ' A borderless form opens centred on the mouse cursor and stays on top.
        If Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None Then
            gameflash.qformx = Cursor.Position.X - Me.Width / 2
            gameflash.qformy = Cursor.Position.Y - Me.Height / 2
            Me.TopMost = True
            If gameflash.qformx > -1 Then
                Me.Location = New Point(gameflash.qformx, gameflash.qformy)
            End If
        End If
        Randomize()
        butt(1) = Button1
        butt(2) = Button2
        butt(3) = Button3
        butt(4) = Button4
        butt(5) = Button5
        butt(6) = Button6
        butt(7) = Button7
        butt(8) = Button8
        butt(9) = Button9
        butt(10) = Button10
        butt(11) = Button11
        butt(12) = Button12
        butt(13) = Button13
        butt(14) = Button14
        butt(15) = Button15
        butt(16) = Button16
        butt(17) = Button17
        butt(18) = Button18
        butt(19) = Button19
        butt(20) = Button20
        butt(21) = Button21
        butt(22) = Button22
        butt(23) = Button23
        butt(24) = Button24
        butt(25) = Button25
        butt(26) = Button26
        butt(27) = Button27
        butt(28) = Button28
        butt(29) = Button29
        butt(30) = Button30
        butt(31) = Button31
        butt(32) = Button32
        ' Buttons 1 to 8 have their own Handles subs; only buttons 9 to 32 are wired here to the
        ' shared ButtonClick.
        For i = 9 To 32
            AddHandler butt(i).Click, AddressOf ButtonClick
        Next
        newword()
    End Sub

    ''' <summary>
    ''' For each position in word3, copies the character that word1 and word2 share there and
    ''' otherwise keeps word3's character. For example, "abc", "abd" and "xyz" give "abz". If the
    ''' two words are equal or either type is 3, word3 comes back unchanged.
    ''' </summary>
    Public Function makesimilar(ByVal word1 As String, ByVal word2 As String, ByVal word3 As String, ByVal mytype As Integer, ByVal mytype2 As Integer) As String
        Dim returnstr As String
        Dim i As Integer
        If word1 = word2 Or mytype = 3 Or mytype2 = 3 Then
            Return word3
        End If
        returnstr = ""
        For i = 1 To word3.Length
            If i > word1.Length Then
                returnstr = returnstr + Mid(word3, i, 1)
            Else
                If Mid(word1, i, 1) = Mid(word2, i, 1) Then
                    returnstr = returnstr & Mid(word1, i, 1)
                Else
                    returnstr = returnstr & Mid(word3, i, 1)
                End If
            End If
        Next
        Return returnstr
    End Function
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        answered(Button1.Text, Button1)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        answered(Button2.Text, Button2)
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        answered(Button5.Text, Button5)
    End Sub

    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        answered(Button6.Text, Button6)
    End Sub

    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        answered(Button8.Text, Button8)
    End Sub

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        answered(Button7.Text, Button7)
    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        answered(Button4.Text, Button4)
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        answered(Button3.Text, Button3)
    End Sub
    Private Sub ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Late-bound access to sender.Text; the sender is one of Button9..Button32.
        answered(sender.Text, sender)
    End Sub


    Private Sub TmrCountDown_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrCountDown.Tick
        ttick = ttick + 1
        If Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None Then
            Dim pt1 As Point
            pt1 = Me.Location
            ' A borderless form jumps to centre on the cursor once the cursor is more than 50
            ' pixels beyond any of its edges.
            If pt1.X < (Cursor.Position.X - (Me.Width + 50)) Then ' Make it go after mouse once mouse pos - 1 formwid
                pt1.X = Cursor.Position.X - Me.Width / 2
            End If
            If pt1.X > (Cursor.Position.X + 50) Then
                pt1.X = Cursor.Position.X - Me.Width / 2
            End If
            If pt1.Y < (Cursor.Position.Y - (Me.Height + 50)) Then
                pt1.Y = Cursor.Position.Y - Me.Height / 2
            End If
            If pt1.Y > (Cursor.Position.Y + 50) Then
                pt1.Y = Cursor.Position.Y - Me.Height / 2
            End If
            Me.Location = pt1
        End If

        ' Every tenth tick, the form is brought forward and the countdown drops by one.
        If ttick >= 10 Then
            Me.BringToFront()

            If Val(LblTime.Text) > 0 Then
                LblTime.Text = Val(LblTime.Text) - 1
                If Val(LblTime.Text) <= 24 Then
                    For i = 1 To questionbuttons

                        butt(i).Visible = True
                    Next
                End If
            Else
                ' Hiding LblTime makes this timeout call happen once per question; newword shows
                ' the label again.
                If LblTime.Visible = True Then
                    LblTime.Visible = False
                    answered("")
                End If
            End If
            ttick = 0
        End If
    End Sub

    ''' <summary>
    ''' The default of 999999 questions keeps the drill running until the form is closed.
    ''' ForcedAnswer is used as the word index only when it is greater than 0.
    ''' </summary>
    Public Sub New(Optional ByVal questions As Integer = 999999, Optional ByVal ForcedAnswer As Integer = -1)

        myquestions = questions
        myforcedanswer = ForcedAnswer
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub Question_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Keeps the designer font of Button1, read once the form is first shown.
        defaultbfont = Button1.Font
    End Sub
End Class
