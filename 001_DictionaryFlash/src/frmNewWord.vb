Public Class frmNewWord

    Dim Thread1 As System.Threading.Thread
    Dim autoexit As Boolean

    ''' <summary>
    ''' With autoexit True the window closes once the word is saved.
    ''' </summary>
    Public Sub New(ByVal meaning As String, ByVal kanji As String, ByVal kana As String, ByVal autoexit As Boolean)
        InitializeComponent()
        TxtKanji.Text = kanji
        TxtKana.Text = kana
        TxtMeaning.Text = meaning
        Me.autoexit = autoexit
    End Sub

    Private Sub BtnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSave.Click
        ' The line takes the form loadFile reads back: kana in brackets, meaning after "::".
        addword(TxtKanji.Text, TxtKana.Text, TxtMeaning.Text, Thread1, TxtKanji.Text & " (" & TxtKana.Text & ") :: " & TxtMeaning.Text)
        If autoexit Then Me.Close()
    End Sub
End Class
