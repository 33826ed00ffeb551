' Shows the results of a finished round: the typed answers, the question count and score, and a
' summary of the per-word scores in DataScore with a text histogram. It reads and then resets
' shared state (answers, Score, questions), so the next round starts from zero. It then moves
' itself to a stored position and calls savescores.
Imports System.Math
Public Class FrmScore

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Me.Close()
    End Sub

    Private Sub Score_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load


        ' Each line break in the answers is doubled so the answers appear separated by blank
        ' lines; answers is then cleared so it is not shown again after the next round.
        Me.TextBox1.Text = Replace(answers, Chr(13) & Chr(10), Chr(13) & Chr(10) & Chr(13) & Chr(10))
        answers = ""
        Label1.Text = "Questions:" & questions & Chr(13) & Chr(10)
        ' Each question is worth 25 points. For example, 60 of 3*25 = 75 shows 80%, and Int
        ' truncates any fraction. A round with no answers shows 0%.
        Label1.Text = Label1.Text & "Score:" & Score & " of " & questions * 25 & " " & Int(Score / Max(questions * 25, 1) * 100) & "%" & Chr(13) & Chr(10)

        Dim i, count, neg, ok, learn As Integer
        Dim sum As Single
        Dim kar As String

        count = 0
        ok = 0
        neg = 0
        learn = 0


        Dim datalist(40) As Integer

        For i = 0 To MaxData

            ' Scores are shifted by 20 and clamped into 0..40 to pick a bucket: a score of -25
            ' lands in bucket 0 (label -20), 7 in bucket 27, and 30 in bucket 40.
            kar = DataScore(i)
            kar = kar + 20
            If kar < 0 Then
                kar = 0
            End If
            If kar > 40 Then
                kar = 40
            End If

            datalist(kar) += 1


            If DataScore(i) >= 10 Then
                count += 1
            End If
            If DataScore(i) > 0 Then
                ok += 1
            End If
            If DataScore(i) < 0 Then
                neg += 1
            End If
            If DataScore(i) <= -10 Then
                learn += 1
            End If
            sum += DataScore(i)

        Next i

        Dim str As String = ""

        str = "Wordlist size " & MaxData + 1 & Chr(13) & Chr(10)
        If MaxData >= 0 Then
            ' CInt rounds, so 2 ok words out of 3 show 67%; the MaxData guard keeps an empty list
            ' from dividing by zero in these lines.
            str += "Ok " & CInt(ok * 100 / (MaxData + 1)) & "%" & Chr(13) & Chr(10)
            str += "Learning " & CInt(neg * 100 / (MaxData + 1)) & "%" & Chr(13) & Chr(10)
            str += Chr(13) & Chr(10)

            str += "Average Score " & sum / (MaxData + 1) & Chr(13) & Chr(10)
        End If
        str += Chr(13) & Chr(10)



        For i = 0 To 40
            ' A leading space for labels -9..9 lines them up with two-character and
            ' three-character labels such as 15 or -20.
            If i - 20 > -10 And i - 20 < 10 Then
                str += " "
            End If

            str = str + leftstr(i - 20 & "    ", 3) + ":"
            If datalist(i) > 0 Then
                str += "|"
            End If
            Dim j As Integer
            ' Bar length is scaled so that a bucket holding every word gets 600 bars plus the one
            ' drawn above; with 100 words, a bucket of 5 gets 30 + 1 bars.
            For j = 1 To Int(datalist(i) * 600 / (MaxData + 1))
                str += "|"
            Next
            If datalist(i) > 0 Then
                str += "     " & datalist(i) & ""
            End If
            str += Chr(13) & Chr(10)

        Next


        Me.TextBox1.Text += Chr(13) & Chr(10) + str


        Score = 0
        questions = 0
        ' The form is moved only when qformx is above -1; otherwise it keeps its default position.
        If qformx > -1 Then
            Me.Location = New System.Drawing.Point(qformx, qformy)
        End If
        savescores()

    End Sub

End Class
