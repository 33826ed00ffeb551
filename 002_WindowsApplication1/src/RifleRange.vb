Public Class RifleRange
    Private targets() As Button
    Dim cluenum As Integer
    Dim hits As Integer = 0
    Dim misses As Integer = 0

    Private Sub RifleRange_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        targets = New Button() {Target1, Target2, Target3, Target4}
        Randomize()
        newclue()
    End Sub

    ''' <summary>
    ''' Draws the clue word as Question does and puts it on one random target; the other targets
    ''' show random words.
    ''' </summary>
    Private Sub newclue()
        cluenum = Int(Rnd() * (MaxData + 1))
        LblClue.Text = DataH(cluenum) & " : " & DataE(cluenum)
        gameflash.colorlabel(LblClue)
        Dim rightone As Integer = Int(Rnd() * targets.Length)
        For i = 0 To targets.Length - 1
            targets(i).BackColor = Color.Black
            gameflash.colorlabel(targets(i))
            If i = rightone Then
                targets(i).Text = DataK(cluenum)
            Else
                targets(i).Text = DataK(Int(Rnd() * (MaxData + 1)))
            End If
        Next
    End Sub

    ''' <summary>
    ''' A hit raises the clue word's score by 1 and draws a new clue. A miss turns the target red
    ''' and takes 3 off the clue word's score, which never goes below -20.
    ''' </summary>
    Private Sub Target_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Target1.Click, Target2.Click, Target3.Click, Target4.Click
        If sender.Text = DataK(cluenum) Then
            DataScore(cluenum) = DataScore(cluenum) + 1
            hits = hits + 1
            newclue()
        Else
            sender.ForeColor = Color.Black
            sender.BackColor = Color.Red
            DataScore(cluenum) = DataScore(cluenum) - 3
            If DataScore(cluenum) < -20 Then DataScore(cluenum) = -20
            misses = misses + 1
        End If
        Me.Text = "Rifle Range! Hits:" & hits & " Misses:" & misses
    End Sub

    Private Sub TmrMove_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TmrMove.Tick
        ' Each row moves at its own speed, and a target that leaves the right side comes back on
        ' the left.
        For i = 0 To targets.Length - 1
            targets(i).Left = targets(i).Left + 2 + i
            If targets(i).Left > Me.ClientSize.Width Then targets(i).Left = -targets(i).Width
        Next
    End Sub
End Class
