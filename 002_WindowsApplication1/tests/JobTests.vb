Imports System.Drawing.Imaging

''' <summary>One test for each job of GameFlash.</summary>
Public Class JobTests
    Inherits Fixture

    ''' <summary>
    ''' main reads its word list and mode from its first two arguments. Under the test host these are
    ''' the host's own, so the list is written under the first one's name; the second, a port number,
    ''' is no mode, and so main runs the quiz.
    ''' </summary>
    Private ReadOnly MainList As String = Environment.GetCommandLineArgs()(1)

    ''' <summary>
    ''' Start-up reads the window position and language from the ini file, restores backup scores
    ''' only within -20 to 20, and writes both back on exit.
    ''' </summary>
    <Fact>
    Public Sub StartLoadsListAndRecoveredScoresWithinBoundsAndExitSavesThem()
        IO.File.WriteAllLines("MouseFlash.ini", {"QFormX=7", "QFormY=8", "Language=2"})
        WriteList(MainList, Words)
        IO.File.WriteAllLines(MainList & ".scores", {"猫\1\\0"}, Text.Encoding.Unicode)
        IO.File.WriteAllLines(MainList & ".scores.bak", {"猫\30\\0", "犬\-30\\0"}, Text.Encoding.Unicode)
        Dim at As Point
        OnTick(Function()
                   Dim q As Question = OpenForm(Of Question)()
                   ' The question's position is noted before it closes, and the score window's OK
                   ' then ends the run.
                   If q IsNot Nothing Then at = q.Location : q.Close()
                   Dim s As FrmScore = OpenForm(Of FrmScore)()
                   If s Is Nothing Then Return False
                   Click(s.Button1)
                   Return True
               End Function)
        gameflash.main()
        Assert.Equal(2, mylanguage)
        Assert.Contains("Recovering Backup Scores", Boxes)
        ' The backup's 30 and -30 are saved as 20 and -20.
        Assert.Equal({"猫\20\\0", "犬\-20\\0"}, ReadList(MainList & ".scores").Take(2))
        ' The scores file holds one line for each of the six words.
        Assert.Equal(6, ReadList(MainList & ".scores").Length)
        Assert.False(IO.File.Exists(MainList & ".scores.bak"))
        ' The ini file is rewritten with the position where the question stood, and the language
        ' line is kept.
        Assert.Equal({"QFormX=" & at.X, "QFormY=" & at.Y, "Language=2"}, IO.File.ReadAllLines("MouseFlash.ini"))
    End Sub

    <Fact>
    Public Sub QuizPlaysFourFinishedRoundsOfTwentyFiveQuestions()
        WriteList(MainList, Words)
        Dim rounds As New List(Of String)
        OnTick(Function()
                   Dim q As Question = OpenForm(Of Question)()
                   ' Each tick answers the open question correctly, so every round runs to its
                   ' end.
                   If q IsNot Nothing Then Answer(q)
                   Dim s As FrmScore = OpenForm(Of FrmScore)()
                   If s Is Nothing Then Return False
                   rounds.Add(s.Label1.Text)
                   Click(s.Button1)
                   ' The step stops after the fourth score window.
                   Return rounds.Count = 4
               End Function)
        gameflash.main()
        Assert.Equal(4, rounds.Count)
        Assert.All(rounds, Sub(r) Assert.StartsWith("Questions:25" & vbCrLf, r))
        ' Four rounds of 25 answered questions give 100 replay lines, one per answer.
        Assert.Equal(100, ReadList(MainList & ".replay").Length)
    End Sub

    <Fact>
    Public Sub ScoreWindowShowsTheRoundMissedWordsAndTheWholeListUntilOk()
        loadFile("list.txt")
        DataScore(0) = 12 : DataScore(1) = -12
        ' Two questions and a score of 40, with 犬 missed.
        questions = 2 : Score = 40 : answers = "?? 犬 (いぬ) : dog" & vbCrLf
        Dim s As New FrmScore
        s.Show()
        ' 50 is two questions at 25 each, and 40 of 50 is 80%.
        Assert.Equal("Questions:2" & vbCrLf & "Score:40 of 50 80%" & vbCrLf, s.Label1.Text)
        Dim shown As String() = s.TextBox1.Lines
        Assert.Equal("?? 犬 (いぬ) : dog", shown(0))
        ' With six words, one at 12 counts as Ok and one at -12 as Learning, 1/6 ≈ 17% each, and
        ' the average (12 - 12 + 4 × 0) / 6 is 0.
        Assert.Equal({"Wordlist size 6", "Ok 17%", "Learning 17%", "", "Average Score 0"}, shown.SkipWhile(Function(l) Not l.StartsWith("Wordlist")).Take(5))
        ' Each bar has 100 marks per word plus one, followed by the count: the score-12 row has
        ' 101 marks and one word.
        Assert.Contains("12 :" & New String("|"c, 101) & "     1", shown)
        ' The score-0 row has four words, so 401 marks.
        Assert.Contains(" 0  :" & New String("|"c, 401) & "     4", shown)
        ' Showing the window also writes the scores file, with 猫's score of 12.
        Assert.Equal("猫\12\\0", ReadList("list.txt.scores")(0))
        Click(s.Button1)
        Assert.True(s.IsDisposed)
    End Sub

    <Fact>
    Public Sub PicturesAreScrambledAndRevealedATileAQuiz()
        loadFile("list.txt")
        IO.Directory.CreateDirectory("mouseflashimages")
        Using b As New Bitmap(64, 48)
            Graphics.FromImage(b).Clear(Color.White)
            b.Save("mouseflashimages/pic.jpg", ImageFormat.Jpeg)
        End Using
        Dim jpg As Byte() = IO.File.ReadAllBytes("mouseflashimages/pic.jpg")
        ' The first box asks to encode the pictures, and the tick answers it Yes.
        BoxAnswer = "Yes"
        Dim tile As Color
        OnTick(Function()
                   Dim q As Question = OpenForm(Of Question)()
                   If q Is Nothing Then Return False
                   Dim p As PicGrid = OpenForm(Of PicGrid)()
                   ' Questions are answered until the title reaches Stage 2; then the tile's
                   ' top-left pixel is taken and the question closed.
                   If Not p.Text.EndsWith("Stage 2") Then Answer(q) : Return False
                   tile = CType(p.PictureBox1.Image, Bitmap).GetPixel(0, 0)
                   q.Close()
                   Return True
               End Function)
        Dim pic As New PicGrid
        pic.Show()
        Assert.Equal({"I will encrypt quiz images in 'mouseflashimages\' Ok?"}, Boxes)
        Assert.False(IO.File.Exists("mouseflashimages/pic.jpg"))
        ' The encoded file is ten &HC0 bytes followed by each JPEG byte XOR 255, and the JPEG
        ' itself is removed.
        Assert.Equal(Enumerable.Repeat(CByte(&HC0), 10).Concat(jpg.Select(Function(x) CByte(x Xor 255))), IO.File.ReadAllBytes("mouseflashimages/pic.px0"))
        Assert.Equal("Click To Start!", pic.Text)
        ' Before the start, the picture's top-left corner is covered in black.
        Assert.Equal(Color.Black.ToArgb(), CType(pic.PictureBox1.Image, Bitmap).GetPixel(0, 0).ToArgb())
        Click(pic.PictureBox1, "OnDoubleClick")
        ' The first tile's two questions are answered; leaving the next tile's quiz closes the window.
        Assert.True(Pump(Function() pic.IsDisposed))
        ' The closing tick turns the timer on again as it ends; main would end the program here.
        pic.Timer1.Dispose()
        ' After the first stage, the top-left tile shows the picture's white.
        Assert.Equal(Color.White.ToArgb(), tile.ToArgb())
        Assert.Equal(2, questions)
    End Sub

    <Fact>
    Public Sub RifleRangeScoresHitsAndMissesOnMovingTargets()
        loadFile("list.txt")
        Dim r As New RifleRange
        r.Show()
        Dim targets As Button() = {r.Target1, r.Target2, r.Target3, r.Target4}
        ' Finds the word whose "reading : meaning" is shown in the clue label; the six words are
        ' all different, so the match is unique.
        Dim clue As Func(Of Integer) = Function() Enumerable.Range(0, MaxData + 1).First(Function(i) DataH(i) & " : " & DataE(i) = r.LblClue.Text)
        Dim w As Integer = clue()
        Click(targets.First(Function(t) t.Text = DataK(w)))
        ' A hit on a fresh word raises its score from 0 to 1.
        Assert.Equal(1, CInt(DataScore(w)))
        Assert.Equal("Rifle Range! Hits:1 Misses:0", r.Text)

        ' A target with another word appears in nearly every draw; hits draw again until one does.
        Dim wrong As Button
        ' If every target shows the clue word, target 0 is a hit and a new clue is drawn.
        Do
            w = clue()
            wrong = targets.FirstOrDefault(Function(t) t.Text <> DataK(w))
            If wrong IsNot Nothing Then Exit Do
            Click(targets(0))
        Loop
        DataScore(w) = 0
        Click(wrong)
        Assert.Equal(Color.Red, wrong.BackColor)
        ' A miss from 0 costs 3.
        Assert.Equal(-3, CInt(DataScore(w)))
        Assert.EndsWith(" Misses:1", r.Text)
        DataScore(w) = -19
        Click(wrong)
        ' -19 - 3 = -22, held at -20.
        Assert.Equal(-20, CInt(DataScore(w)))

        ' Placed at the right edge, the target passes the width within a few ticks and is moved to
        ' minus its width, left of zero.
        r.Target1.Left = r.ClientSize.Width - 1
        Assert.True(Pump(Function() r.Target1.Left < 0, 2))
    End Sub

    <Fact>
    Public Sub LanguagesTwoAndThreeLeaveOneWordTypeOut()
        loadFile("list.txt")
        For Each language As Integer In {2, 3}
            mylanguage = language
            Dim q As New Question(99, -1)
            q.Show()
            For i As Integer = 1 To 12
                ' Neither the clue nor the answer type ever takes the type that the language
                ' leaves out, checked over twelve questions.
                Assert.NotEqual(language - 1, Field(q, "cluetype"))
                Assert.NotEqual(language - 1, Field(q, "anstype"))
                Answer(q)
            Next
            q.Dispose()
        Next
    End Sub
End Class
