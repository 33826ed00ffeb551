Imports System.Drawing.Imaging

''' <summary>The rules that GameFlash's jobs rest on.</summary>
Public Class RuleTests
    Inherits Fixture

    Private Function ShowQuestion() As Question
        loadFile("list.txt")
        Dim q As New Question(25, -1)
        q.Show()
        Return q
    End Function

    <Fact>
    Public Sub AnswerScoresByTimeLeftNeverBelowMinusTwentyAndLogsAReplayLine()
        Dim q As Question = ShowQuestion()
        ' Seconds left, score before and after, the change logged, and the mark of a missed word.
        For Each c In {({"20", "7", "8", "1", ""}), ({"10", "7", "4", "-3", "?? "}), ({"0", "7", "0", "-7", "** "}), ({"0", "-18", "-20", "-7", "** "})}
            Dim w As Integer = Field(q, "answernum")
            DataScore(w) = c(1)
            answers = ""
            q.LblTime.Text = c(0)
            Answer(q)
            Assert.Equal(c(2), DataScore(w))
            Assert.Equal(If(c(4) = "", "", c(4) & DataK(w) & " (" & DataH(w) & ") : " & DataE(w) & vbCrLf), answers)
            ' The replay line is the word, the change and the new score, split by backslashes.
            Assert.Equal(DataK(w) & "\" & c(3) & "\" & c(2), ReadList("list.txt.replay").Last())
        Next
        Assert.Equal(4, questions)
        ' Each answer counts as a question, so four were asked.
        Assert.Equal(30, Score)
    End Sub

    <Fact>
    Public Sub QuestionsScoreTheWordTheyAskAndAMarkedExampleKeepsItsFiveSeconds()
        loadFile("list.txt")
        ' Every clue stands in its word's example, and each word's score gives 16 buttons.
        For i As Integer = 0 To MaxData
            ' Every example contains its word's kanji, reading and meaning, so any clue can be
            ' marked in it.
            DataEg(i) = DataK(i) & DataH(i) & DataE(i)
        Next
        Dim q As New Question()
        Dim marked As Integer = 0
        For i As Integer = 1 To 100
            For w As Integer = 0 To MaxData
                ' Scores are set back to 8 each pass because answering changes them.
                DataScore(w) = 8
            Next
            If i = 1 Then q.Show() Else Answer(q)
            Dim n As Integer = Field(q, "answernum")
            ' The answer is the asked word's kanji, reading or meaning, picked by anstype 1 to 3.
            Assert.Equal(Field(q, "answer"), {DataK(n), DataH(n), DataE(n)}(Field(q, "anstype") - 1))
            If q.LblQuestion.Text.Contains("<<") Then marked += 1
            ' The timer starts at 27 and at 32 when the clue is marked with "<<", five seconds
            ' more.
            Assert.Equal(If(q.LblQuestion.Text.Contains("<<"), "32", "27"), q.LblTime.Text)
        Next
        ' At least one of the 100 questions used a marked example.
        Assert.NotEqual(0, marked)
        q.Dispose()
    End Sub

    <Fact>
    Public Sub ImportedWordsReadBackWithTheirMeaning()
        WriteList("more.txt", "魚 (さかな) :: fish")
        loadFile("list.txt")
        loadFile("more.txt", False, True)
        wordfile = "" : MaxData = -1
        loadFile("list.txt")
        ' The six list words take indices 0 to 5, so the imported 魚 is word 6.
        Assert.Equal("fish", DataE(6))
    End Sub

    <Fact>
    Public Sub AWrongPickCostsTenSecondsOrShowsTheAnswerWhenLessIsLeft()
        Dim q As Question = ShowQuestion()
        ' Decoys may all read as the answer; such a question is answered and the next one taken.
        Do While Choices(q).All(Function(b) b.Text = Field(q, "answer"))
            Answer(q)
        Loop
        Dim wrong As Control = Choices(q).First(Function(b) b.Text <> Field(q, "answer"))
        Dim answered As Integer = questions
        q.LblTime.Text = "20"
        Click(wrong)
        ' A wrong pick with 20 seconds left costs ten.
        Assert.Equal("10", q.LblTime.Text)
        Assert.Equal(Color.Red, wrong.BackColor)
        Click(wrong)
        Assert.Equal("0", q.LblTime.Text)
        ' With 10 seconds left, the next wrong pick sets the time to 0 and colours every button:
        ' the answer light green, the others red.
        Assert.All(Choices(q), Sub(b) Assert.Equal(If(b.Text = Field(q, "answer"), Color.LightGreen, Color.Red), b.BackColor))
        ' Showing the answer does not count as answering the question.
        Assert.Equal(answered, questions)
    End Sub

    <Fact>
    Public Sub MakeSimilarKeepsWhereTheWordsAgree()
        Dim q As New Question()
        ' Where the first two words agree (a, b, d) their letters are kept; where they differ, the
        ' third word's letter (y) is used.
        Assert.Equal("abyd", q.makesimilar("abcd", "abxd", "wxyz", 1, 2))
        ' Letters of the third word past the others' length are appended.
        Assert.Equal("abydq", q.makesimilar("abcd", "abxd", "wxyzq", 1, 2))
        ' Identical words leave the third word as it is.
        Assert.Equal("wxyz", q.makesimilar("abcd", "abcd", "wxyz", 1, 2))
        ' Setting either number argument to 3 also leaves the third word as it is.
        Assert.Equal("wxyz", q.makesimilar("abcd", "abxd", "wxyz", 3, 2))
        Assert.Equal("wxyz", q.makesimilar("abcd", "abxd", "wxyz", 1, 3))
        q.Dispose()
    End Sub

    <Fact>
    Public Sub PictureFilesDecodePastTheirHeader()
        loadFile("list.txt")
        IO.Directory.CreateDirectory("mouseflashimages")
        ' With no picture to show the window closes.
        Using empty As New PicGrid
            ' With no picture in the folder, the window closes itself and ShowDialog returns.
            empty.ShowDialog()
        End Using
        Dim png As New IO.MemoryStream
        Using b As New Bitmap(40, 30)
            Graphics.FromImage(b).Clear(Color.Blue)
            b.Save(png, ImageFormat.Png)
        End Using
        ' A header of ten zero bytes is accepted too; the PNG follows as each byte XOR 255.
        IO.File.WriteAllBytes("mouseflashimages/test.px0", New Byte(9) {}.Concat(png.ToArray().Select(Function(x) CByte(x Xor 255))).ToArray())
        Dim pic As New PicGrid
        pic.Show()
        Dim shown As Bitmap = Field(pic, "mypic")
        Assert.Equal(New Size(40, 30), shown.Size)
        Assert.Equal(Color.Blue.ToArgb(), shown.GetPixel(20, 15).ToArgb())
        ' The picture box takes the picture's size.
        Assert.Equal(New Size(40, 30), pic.PictureBox1.Size)
    End Sub
End Class
