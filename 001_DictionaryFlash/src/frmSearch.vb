' Implements a Japanese dictionary search window that scans EUC-JP text dictionaries line by line
' and lists matching lines in LstResults. A smart search tries edict_sub first and falls back to
' edict and kanjidic when few lines match; Timer3 then selects the first row. Selecting a row
' parses it with selectedtrans, prints it in RtbAdvancedResults, and starts Esearch2 and ksearch2,
' on threads unless nothreads is set. Those workers fill the 30-slot arrays and raise exampledone
' and kanjidone, which Timer1 polls to print kanji and then examples. Timer1 also watches the
' clipboard and searches newly copied short text.
Imports System.Threading

Public Class frmSearch

    Dim Thread1 As Thread
    Dim Thread2 As Thread
    Dim Thread3 As Thread
    ''' <summary>
    ''' Last clipboard text seen (lowercased, trimmed, at most 30 characters); Timer1 searches only
    ''' when the clipboard differs from it.
    ''' </summary>
    Dim lastclip As String
    'Advanced Search Variables:
    Dim ExampleJ(30) As String
    Dim ExampleE(30) As String
    ''' <summary>
    ''' Kanji slots are indexed by the character's position in esearchfor, so only slots 1 to 5 are
    ''' ever filled by ksearch2.
    ''' </summary>
    Dim KanjiJ(30) As String
    Dim KanjiE(30) As String
    Dim Kanjik(30) As String
    Dim KanjiN(30) As String
    ''' <summary>
    ''' Handshake flags between the workers and Timer1: kanjidone and exampledone are raised by the
    ''' workers, and kanjiprinted makes Timer1 print examples only after the kanji block.
    ''' </summary>
    Dim kanjidone As Boolean
    Dim exampledone As Boolean
    Dim kanjiprinted As Boolean
    ''' <summary>
    ''' Inputs for Esearch2 and ksearch2, set by LstResults_SelectedIndexChanged before the workers
    ''' start; the workers take no parameters.
    ''' </summary>
    Dim esearchfor As String
    Dim esearchfile As String

    Private Sub BtnSmartSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnSmartSearch.Click
        Dim temp As Integer
        If TxtSearchFor.Text = "" Then Exit Sub
        colorme()
        'edict smart-search:
        LstResults.Items.Clear()
        ' temp receives the number of edict_sub lines that matched; 10 or fewer also pulls in the
        ' full edict, and duplicate lines are skipped by the Contains checks in search.
        temp = search("edict_sub")
        If temp <= 10 Then search("edict")
        ' Kanjidic is also searched for a lone character whose code is above 256, for example a
        ' single kanji, even when edict_sub gave many hits.
        If temp <= 10 Or (Len(Trim(TxtSearchFor.Text)) = 1 And AscW(Trim(TxtSearchFor.Text)) > 256) Then temp = ksearch("kanjidic")
        If LstResults.Items.Count = 0 Then LstResults.Items.Add("No results")
        RtbAdvancedResults.Clear()
        ' Timer3 auto-selects the first row, which starts the example and kanji lookups through
        ' SelectedIndexChanged.
        Timer3.Enabled = True
    End Sub

    ''' <summary>
    ''' Returns 0 without touching the list when the box is empty or the file is missing; otherwise
    ''' each matching line is added once and the count of added lines is returned.
    ''' </summary>
    Function search(ByVal filen As String) As Integer 'returns # of matches starting with 2+ kanji (morethanjust kanji name/# code lookup), searched on blank screen.
        Dim hits As Integer
        If TxtSearchFor.Text = "" Then Exit Function
        If Not System.IO.File.Exists(filen) Then Exit Function
        Dim mystr As String
        mystr = LCase(TxtSearchFor.Text)
        Dim multiword As Boolean
        Dim sub0, sub1, sub2 As String
        hits = 0
        sub0 = ""
        sub1 = ""
        sub2 = ""
        Me.SuspendLayout()
        multiword = False
        ' Text containing the Japanese comma 、 is split into up to three terms that must all
        ' appear, in that order, in a line.
        If InStr(mystr, "、", CompareMethod.Binary) > 0 Then
            multiword = True
            sub0 = RalnoVelGetItem(mystr, "、", 0)
            sub1 = RalnoVelGetItem(mystr, "、", 1)
            sub2 = RalnoVelGetItem(mystr, "、", 2)
        End If
        Dim objReader As New System.IO.StreamReader(filen, System.Text.Encoding.GetEncoding("EUC-JP"))
        Do While objReader.EndOfStream = False
            Dim sLine As String
            Dim thisresult As Boolean
            Dim pos0, pos1, pos2 As Integer
            sLine = objReader.ReadLine()
            thisresult = False
            If multiword Then
                'Multiple Words?
                thisresult = True
                ' InStr gives the first occurrence of each term. With terms "a" and "b" and sub2
                ' empty, a line "xa yb" has pos0=2 and pos1=5 and passes; "yb xa" fails because
                ' pos1 is not greater than pos0.
                pos0 = InStr(LCase(sLine), sub0, CompareMethod.Binary)
                pos1 = InStr(LCase(sLine), sub1, CompareMethod.Binary)
                pos2 = InStr(LCase(sLine), sub2, CompareMethod.Binary)
                If pos0 <= 0 And sub0 <> "" Then thisresult = False
                If pos1 <= pos0 And sub1 <> "" Then thisresult = False
                If pos2 <= pos1 And sub2 <> "" Then thisresult = False
            Else
                If InStr(LCase(sLine), mystr, CompareMethod.Binary) > 0 Then thisresult = True
            End If
            ' After 1000 matches the rest of the file is still read, but no more lines are added.
            If thisresult And hits < 1000 Then
                ' A line counts as a primary hit when the term appears bracketed, at the start of
                ' the line, or right after ") " and before a "/". Such lines get a "** " prefix,
                ' and selectedtrans later removes it.
                If InStr(LCase(sLine), "[" & mystr & "]", CompareMethod.Binary) > 0 Or leftstr(sLine, Len(mystr)) = mystr Or InStr(sLine, ") " & mystr & "/", CompareMethod.Binary) > 0 Then
                    'Important Entries First:
                    If Not (LstResults.Items.Contains("** " & sLine)) Then LstResults.Items.Add("** " & sLine)
                Else
                    If Not (LstResults.Items.Contains(sLine)) Then LstResults.Items.Add(sLine)
                End If
                If hits = 1000 Then Return 1000
                hits = hits + 1
            End If
        Loop
        objReader.Close()
        Me.ResumeLayout()
        Return hits
    End Function

    ''' <summary>
    ''' Same matching and ** marking as search, applied to whichever file it is given; BtnNameSearch
    ''' passes the names file.
    ''' </summary>
    Function Nsearch(ByVal filen As String) As Integer 'usedto search enamdict
        Dim hits As Integer
        If TxtSearchFor.Text = "" Then Exit Function
        If Not System.IO.File.Exists(filen) Then Exit Function
        Dim mystr As String
        mystr = LCase(TxtSearchFor.Text)
        Dim multiword As Boolean
        Dim sub0, sub1, sub2 As String
        sub0 = ""
        sub1 = ""
        sub2 = ""
        multiword = False
        If InStr(mystr, "、", CompareMethod.Binary) > 0 Then
            multiword = True
            sub0 = RalnoVelGetItem(mystr, "、", 0)
            sub1 = RalnoVelGetItem(mystr, "、", 1)
            sub2 = RalnoVelGetItem(mystr, "、", 2)
        End If
        hits = 0
        Me.SuspendLayout()
        Dim objReader As New System.IO.StreamReader(filen, System.Text.Encoding.GetEncoding("EUC-JP"))
        Do While objReader.EndOfStream = False
            Dim sLine As String
            Dim thisresult As Boolean
            Dim pos0, pos1, pos2 As Integer
            sLine = objReader.ReadLine()
            thisresult = False
            If multiword Then
                'Multiple Words?
                thisresult = True
                pos0 = InStr(LCase(sLine), sub0, CompareMethod.Binary)
                pos1 = InStr(LCase(sLine), sub1, CompareMethod.Binary)
                pos2 = InStr(LCase(sLine), sub2, CompareMethod.Binary)
                If pos0 <= 0 And sub0 <> "" Then thisresult = False
                If pos1 <= pos0 And sub1 <> "" Then thisresult = False
                If pos2 <= pos1 And sub2 <> "" Then thisresult = False
            Else
                If InStr(LCase(sLine), mystr, CompareMethod.Binary) > 0 Then thisresult = True
            End If
            If thisresult And hits < 1000 Then
                If InStr(LCase(sLine), "[" & mystr & "]", CompareMethod.Binary) > 0 Or leftstr(sLine, Len(mystr)) = mystr Or InStr(sLine, ") " & mystr & "/", CompareMethod.Binary) > 0 Then
                    'Important Entries First:
                    If Not (LstResults.Items.Contains("** " & sLine)) Then LstResults.Items.Add("** " & sLine)
                Else
                    If Not (LstResults.Items.Contains(sLine)) Then LstResults.Items.Add(sLine)
                End If
                If hits = 1000 Then Return 1000
                hits = hits + 1
            End If
        Loop
        objReader.Close()
        Me.ResumeLayout()
        Return hits
    End Function

    ''' <summary>
    ''' Lists example sentences: for each line matching the term, the most recent "A:" line is
    ''' added, with "A:" renamed to "#eg:". That marker is how the button handlers recognise example
    ''' rows.
    ''' </summary>
    Function Esearch(ByVal filen As String) As Integer
        'search for an example sentance (commonly used... example of this word?.... , I wrote originally, and can't seem to read it anymore., separate examplesearch2 , fits into timer2
        'example files are prefaced with marker "A:" in examples file.
        Dim hits As Integer
        If TxtSearchFor.Text = "" Then Exit Function
        If Not System.IO.File.Exists(filen) Then Exit Function
        Dim mystr As String
        mystr = LCase(TxtSearchFor.Text)
        Dim multiword As Boolean
        Dim temp, sub0, sub1, sub2 As String
        sub0 = ""
        sub1 = ""
        sub2 = ""
        multiword = False
        If InStr(mystr, "、", CompareMethod.Binary) > 0 Then
            multiword = True
            sub0 = RalnoVelGetItem(mystr, "、", 0)
            sub1 = RalnoVelGetItem(mystr, "、", 1)
            sub2 = RalnoVelGetItem(mystr, "、", 2)
        End If
        hits = 0
        Me.SuspendLayout()
        temp = ""
        Dim objReader As New System.IO.StreamReader(filen, System.Text.Encoding.GetEncoding("EUC-JP"))
        Do While objReader.EndOfStream = False
            Dim sLine As String
            Dim thisresult As Boolean
            Dim pos0, pos1, pos2 As Integer
            sLine = objReader.ReadLine()
            ' temp keeps the latest "A:" line, so a match on any following line reports that
            ' sentence.
            If leftstr(sLine, 2) = "A:" Then temp = sLine
            thisresult = False
            If multiword Then
                'Multiple Words?
                thisresult = True
                pos0 = InStr(LCase(sLine), sub0, CompareMethod.Binary)
                pos1 = InStr(LCase(sLine), sub1, CompareMethod.Binary)
                pos2 = InStr(LCase(sLine), sub2, CompareMethod.Binary)
                If pos0 <= 0 And sub0 <> "" Then thisresult = False
                If pos1 <= pos0 And sub1 <> "" Then thisresult = False
                If pos2 <= pos1 And sub2 <> "" Then thisresult = False
            Else
                If InStr(LCase(sLine), mystr, CompareMethod.Binary) > 0 Then thisresult = True
            End If
            If thisresult And hits < 1000 Then
                temp = Replace(temp, "A:", "#eg:", , , CompareMethod.Binary)
                ' mystr is lowercased but temp is compared as is. A sentence that itself contains
                ' the term gets the ** prefix.
                If InStr(temp, mystr, CompareMethod.Binary) > 0 Then
                    'Important Entries First:
                    If Not (LstResults.Items.Contains("** " & temp)) Then LstResults.Items.Add("** " & temp)
                Else
                    If Not (LstResults.Items.Contains(temp)) Then LstResults.Items.Add(temp)
                End If
                ' ResumeLayout is called here before the early return, so layout is not left
                ' suspended.
                If hits = 1000 Then Me.ResumeLayout() : Return 1000
                hits = hits + 1
            End If
        Loop
        objReader.Close()
        Me.ResumeLayout()
        Return hits
    End Function
    ''' <summary>
    ''' Worker for the example panel: fills ExampleJ and ExampleE with up to 30 distinct matching
    ''' sentences, shortest Japanese text first, then raises exampledone for Timer1.
    ''' </summary>
    Sub Esearch2()
        ' Copies of the shared inputs are taken at the start, so a later selection changing
        ' esearchfor does not change this scan.
        Dim searchfor As String = esearchfor
        Dim searchfile As String = esearchfile
        If searchfor = "" Then Exit Sub
        If Not System.IO.File.Exists(searchfile) Then Exit Sub
        Dim mystr As String
        exampledone = False
        For a As Integer = 1 To 30
            ExampleE(a) = ""
            ExampleJ(a) = ""
        Next
        mystr = LCase(searchfor)
        Dim hits As Integer
        Dim temp As String
        temp = ""
        Dim objReader As New System.IO.StreamReader(searchfile, System.Text.Encoding.GetEncoding("EUC-JP"))
        Do While objReader.EndOfStream = False
            Dim sLine As String
            sLine = objReader.ReadLine()
            If leftstr(sLine, 2) = "A:" Then temp = sLine
            ' Once an "A:" line matches, temp stays matched for the following lines. Those repeat
            ' hits give the same cj and are discarded as duplicates (hitcode -10).
            If InStr(LCase(temp), mystr, CompareMethod.Binary) > 0 And hits < 1000 Then
                Dim hitcode As Integer
                Dim cj As String
                hitcode = -1
                temp = Trim(Replace(temp, "A:", "", , , CompareMethod.Binary))
                hits = hits + 1
                ' The line without "A:" is split at the tab: item 0 is the Japanese sentence and
                ' item 1 the English.
                cj = RalnoVelGetItem(temp, vbTab, 0)
                For a As Integer = 1 To 30
                    ' hitcode -1 means no slot found yet and -10 means the sentence is already
                    ' stored. Otherwise it is the first slot that is empty or holds a longer
                    ' sentence. Example: slots "ab","abcd","" and cj "abc" give hitcode 2.
                    If cj = ExampleJ(a) Then hitcode = -10
                    If hitcode = -1 And (ExampleJ(a) = "" Or Len(ExampleJ(a)) > Len(cj)) Then hitcode = a
                Next
                ' The sentences from the displaced one on move down one slot, and the one in slot
                ' 30 drops out.
                If hitcode >= 0 Then
                    For a As Integer = 30 To hitcode + 1 Step -1
                        ExampleJ(a) = ExampleJ(a - 1)
                        ExampleE(a) = ExampleE(a - 1)
                    Next
                    ExampleJ(hitcode) = RalnoVelGetItem(temp, vbTab, 0)
                    ExampleE(hitcode) = RalnoVelGetItem(temp, vbTab, 1)
                End If
                ' The 1000-hit cap still closes the file and raises exampledone, so Timer1 can
                ' print what was gathered.
                If hits = 1000 Then objReader.Close() : exampledone = True : Exit Sub
            End If
        Loop
        objReader.Close()
        exampledone = True
    End Sub
    ''' <summary>
    ''' Worker for the kanji panel: for each of the first five characters of esearchfor, finds
    ''' kanjidic lines containing it and stores the parsed entry in the slot for that character's
    ''' position, then raises kanjidone.
    ''' </summary>
    Sub ksearch2()
        'This function looks up a kanji in kanjidic and puts it into ram for fast retrieval by the timer.
        Dim mystr As String
        Dim hits As Integer
        'general searching is for the searchbox (kanjidic not important)  But - it is for hovers.
        If mylanguage = 3 Then kanjidone = True : Exit Sub
        kanjidone = False
        kanjiprinted = False
        'ksearch (and then special)
        For a As Integer = 1 To 30
            KanjiE(a) = ""
            KanjiJ(a) = ""
            Kanjik(a) = ""
            KanjiN(a) = ""
        Next
        If TxtSearchFor.Text = "" Then Exit Sub
        If Not System.IO.File.Exists("kanjidic") Then kanjidone = True : Exit Sub
        mystr = TxtSearchFor.Text
        hits = 0
        Dim temp, kname, nname, nmeaning, sub0, temp2, temp3, letter As String
        Dim objReader As New System.IO.StreamReader("kanjidic", System.Text.Encoding.GetEncoding("EUC-JP"))
        Do While objReader.EndOfStream = False
            Dim sLine As String
            sLine = objReader.ReadLine()
            Dim temp1 As Integer
            temp1 = Len(esearchfor)
            If temp1 > 5 Then temp1 = 5
            For i As Integer = 1 To temp1
                ' mystr is overwritten with one character of esearchfor per pass, so TxtSearchFor
                ' only decides whether the scan runs.
                mystr = esearchfor.Substring(i - 1, 1)
                If InStr(LCase(sLine), mystr, CompareMethod.Binary) > 0 And hits < 1000 Then
                    'meaning:
                    temp = rightstr(sLine, Len(sLine) - InStr(sLine, "{", CompareMethod.Binary))
                    temp = Replace(temp, "{", " / ", , , CompareMethod.Binary)
                    temp = Replace(temp, "}", "", , , CompareMethod.Binary)
                    temp = Replace(temp, "  ", " ", , , CompareMethod.Binary)
                    'nihongo name:
                    nname = Trim(RalnoVelGetItem(sLine, " ", 0))
                    kname = nname
                    sub0 = ""
                    nmeaning = ""
                    For a As Integer = 1 To RalnovelCountItems(sLine, " ")
                        'condense kana readings into nmeaning var codes:
                        temp2 = RalnoVelGetItem(sLine, " ", a)
                        If temp2 <> "" Then
                            ' Fields whose first character code is above 255 are gathered as
                            ' readings in nmeaning. Other fields without "{" go to sub0 as codes.
                            If AscW(leftstr(temp2, 1)) > 255 Then
                                nmeaning = nmeaning & temp2 & " "
                            Else
                                If InStr(temp2, "{", CompareMethod.Binary) = 0 Then
                                    sub0 = sub0 & temp2 & " "
                                End If
                            End If
                        End If
                    Next
                    If mylanguage < 3 Then nname = nname & " [" & Trim(nmeaning) & "] "
                    nname = nname & Trim(temp)
                    ' Only entries passing the primary test are stored. A later qualifying line
                    ' for the same character overwrites slot i.
                    If InStr(LCase(nname), "[" & mystr & "]", CompareMethod.Binary) > 0 Or leftstr(sLine, Len(mystr)) = mystr Or InStr(sLine, "{" & mystr & "}", CompareMethod.Binary) > 0 Then
                        'Important Entries First:
                        KanjiJ(i) = kname
                        Kanjik(i) = nmeaning
                        KanjiE(i) = temp
                        For a As Integer = 0 To RalnovelCountItems(sub0, " ")
                            temp3 = RalnoVelGetItem(sub0, " ", a)
                            letter = leftstr(temp3, 1)
                            ' The code field beginning with "l" or "L" is stored without that
                            ' letter in KanjiN. Timer1 shows it in parentheses, cut to 8
                            ' characters.
                            If LCase(letter) = "l" Then KanjiN(i) = rightstr(temp3, Len(temp3) - 1)
                        Next
                    End If
                    If hits = 1000 Then kanjidone = True
                End If
            Next
        Loop
        objReader.Close()
        kanjidone = True
    End Sub
    ''' <summary>
    ''' Adds kanjidic lines containing the text to the list, formatted as "kanji [readings] /
    ''' (Kanji) meanings ~ codes". Primary hits get a single "* " prefix.
    ''' </summary>
    Function ksearch(ByVal filen As String) As Integer
        Dim mystr As String
        Dim hits As Integer
        If mylanguage = 3 Then Exit Function
        If TxtSearchFor.Text = "" Then Exit Function
        If Not System.IO.File.Exists(filen) Then Exit Function
        mystr = LCase(TxtSearchFor.Text)
        hits = 0
        Me.SuspendLayout()
        Dim objReader As New System.IO.StreamReader(filen, System.Text.Encoding.GetEncoding("EUC-JP"))
        Do While objReader.EndOfStream = False
            Dim sLine As String
            sLine = objReader.ReadLine()
            If InStr(LCase(sLine), mystr, CompareMethod.Binary) > 0 And hits < 1000 Then
                'meaning:
                Dim temp As String
                temp = rightstr(sLine, Len(sLine) - InStr(sLine, "{", CompareMethod.Binary))
                temp = Replace(temp, "{", " / ", , , CompareMethod.Binary)
                temp = Replace(temp, "}", "", , , CompareMethod.Binary)
                temp = Replace(temp, "  ", " ", , , CompareMethod.Binary)
                'nihongo name:
                Dim nname As String
                Dim nmeaning, sub0 As String
                nname = Trim(RalnoVelGetItem(sLine, " ", 0))
                nmeaning = ""
                sub0 = ""
                For a As Integer = 1 To RalnovelCountItems(sLine, " ")
                    'condense kana readings into nmeaning var codes:
                    Dim temp2 As String
                    temp2 = RalnoVelGetItem(sLine, " ", a)
                    If temp2 <> "" Then
                        ' Here sub0 gathers the readings and nmeaning the codes, the reverse of
                        ' ksearch2's use of these names.
                        If AscW(leftstr(temp2, 1)) > 255 Then
                            sub0 = sub0 & temp2 & " "
                        Else
                            If InStr(temp2, "{", CompareMethod.Binary) = 0 Then
                                nmeaning = nmeaning & temp2 & " "
                            End If
                        End If
                    End If
                Next
                ' The " ~ " before the codes lets BtnAdd keep only the meaning part, and "(Kanji)"
                ' ends in ")", which selectedtrans cuts through.
                nname = nname & " [" & Trim(sub0) & "] / " & "(Kanji) " & Trim(temp) & " ~ " & Trim(nmeaning)
                If InStr(LCase(nname), "[" & mystr & "]", CompareMethod.Binary) > 0 Or leftstr(sLine, Len(mystr)) = mystr Or InStr(sLine, "{" & mystr & "}", CompareMethod.Binary) > 0 Then
                    'Important Entries First:
                    If Not (LstResults.Items.Contains("* " & nname)) Then LstResults.Items.Add("* " & nname)
                Else
                    If Not (LstResults.Items.Contains(nname)) Then LstResults.Items.Add(nname)
                End If
                If hits = 1000 Then Return 1000
                hits = hits + 1
            End If
        Loop
        objReader.Close()
        Me.ResumeLayout()
        Return hits
    End Function

    Private Sub frmSearch_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Clears mysearch when the form closes.
        mysearch = Nothing
    End Sub

    Private Sub frmSearch_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim temp As String
        Me.BringToFront()
        'english-only setup:
        If mylanguage = 3 Then TxtSearchFor.ImeMode = Windows.Forms.ImeMode.Alpha
        colorme()
        'timers enabled at design time.
        temp = leftstr(LTrim(RTrim(LCase(My.Computer.Clipboard.GetText))), 30)
        lastclip = temp
        ' Setting TopMost on and then off raises the window once without keeping it above others.
        Me.TopMost = True
        Me.TopMost = False
    End Sub

    Private Sub TxtSearchFor_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TxtSearchFor.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter runs the same path as the smart-search button.
            BtnSmartSearch_Click(sender, e)
        End If
    End Sub

    Private Sub TxtSearchFor_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'unimportant
    End Sub

    Sub colorme()
        'When Language is changed this sub must be called to change the colors in a window.
        colorlabel(BtnEgSearch)
        colorlabel(BtnSmartSearch)
        colorlabel(BtnFullSearch)
        colorlabel(Label1)
        colorlabel(LstResults)
        colorlabel(BtnAdd)
        colorlabel(btnOnTop)
        colorlabel(BtnNameSearch)
    End Sub

    Private Sub BtnFullSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnFullSearch.Click
        If TxtSearchFor.Text = "" Then Exit Sub
        'edict full-search:
        LstResults.Items.Clear()
        search("edict")
        ksearch("kanjidic")
        RtbAdvancedResults.Clear()
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' The timer is off while the tick runs and turned back on at the end, so a
        ' clipboard-triggered search finishes before the next poll.
        Timer1.Enabled = False
        Dim temp As String
        temp = leftstr(LTrim(RTrim(LCase(My.Computer.Clipboard.GetText))), 30)
        If lastclip <> temp Then
            'do clipboard update:
            If Len(temp) < 24 And Len(temp) > 0 Then
                TxtSearchFor.Text = temp
                LstResults.Items.Clear()
                BtnSmartSearch_Click(sender, e)
            End If
        End If
        lastclip = temp
        If kanjidone Then
            ' Clearing kanjidone prints the kanji block once per lookup, and kanjiprinted then
            ' lets the examples follow underneath.
            kanjidone = False
            kanjiprinted = True
            For a As Integer = 1 To 30
                If KanjiJ(a) <> "" Then
                    RtbAdvancedResults.SelectionColor = Color.Lime
                    RtbAdvancedResults.SelectedText = KanjiJ(a)
                    RtbAdvancedResults.SelectionColor = Color.Magenta
                    RtbAdvancedResults.SelectedText = " (" & leftstr(KanjiN(a), 8) & ")"
                    RtbAdvancedResults.SelectionColor = Color.Red
                    RtbAdvancedResults.SelectedText = " - " & leftstr(Kanjik(a), 32) & vbCr & vbLf
                    RtbAdvancedResults.SelectionColor = Color.Yellow
                    RtbAdvancedResults.SelectedText = "   " & leftstr(KanjiE(a), 48) & vbCr & vbLf
                End If
            Next
        End If
        If exampledone And kanjiprinted Then
            exampledone = False
            RtbAdvancedResults.SelectionColor = Color.Red
            RtbAdvancedResults.SelectedText = vbCrLf
            For a As Integer = 1 To 30
                If ExampleJ(a) <> "" Then
                    ' The first occurrence of the term is shown in red. Example: "ABCDE" with "CD"
                    ' gives InStr 3, so "AB", then red "CD", then the last 5-(3+1)=1 character
                    ' "E".
                    If InStr(ExampleJ(a), esearchfor, CompareMethod.Binary) = 0 Then
                        RtbAdvancedResults.SelectionColor = Color.Lime
                        RtbAdvancedResults.SelectedText = ExampleJ(a) & vbCrLf
                    Else
                        RtbAdvancedResults.SelectionColor = Color.Lime
                        RtbAdvancedResults.SelectedText = leftstr(ExampleJ(a), InStr(ExampleJ(a), esearchfor, CompareMethod.Binary) - 1)
                        RtbAdvancedResults.SelectionColor = Color.Red
                        RtbAdvancedResults.SelectedText = esearchfor
                        RtbAdvancedResults.SelectionColor = Color.Lime
                        RtbAdvancedResults.SelectedText = rightstr(ExampleJ(a), Len(ExampleJ(a)) - (InStr(ExampleJ(a), esearchfor, CompareMethod.Binary) + (Len(esearchfor) - 1))) & vbCr & vbLf
                    End If
                    RtbAdvancedResults.SelectionColor = Color.DeepSkyBlue
                    ' Appending "#" makes InStr always find one, so the English text is cut at its
                    ' first "#" or kept whole. "abc#d" gives position 4 and prints "abc".
                    RtbAdvancedResults.SelectedText = "   " & leftstr(ExampleE(a), InStr(ExampleE(a) & "#", "#", CompareMethod.Binary) - 1) & vbCr & vbLf & vbCr & vbLf
                End If
            Next
        End If
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Parses the selected row into kanji, kana and English through the ByRef arguments, and
    ''' returns "kanji (kana) :: english". Example: "** K [k] /(n) cat/(P)/" gives kanji "K", kana
    ''' "k", english "cat".
    ''' </summary>
    Private Function selectedtrans(ByRef kanji As String, ByRef kana As String, ByRef eng As String) As String
        Dim edresult As String
        'This function extract kana, kanji and english from the selcted profile.
        eng = ""
        kana = ""
        kanji = ""
        ' With no selection all three outputs stay empty and "" is returned.
        If LstResults.SelectedIndex < 0 Then Return ""
        edresult = LstResults.SelectedItem.ToString
        edresult = Replace(edresult, "** ", "", , , CompareMethod.Binary)
        edresult = Replace(edresult, "* ", "", , , CompareMethod.Binary)
        ' kana is everything before the first "/". eng starts at that "/": in the example, kana is
        ' "K [k] " and eng is "/(n) cat/(P)/".
        kana = leftstr(edresult, InStr(edresult, "/", CompareMethod.Binary) - 1)
        eng = rightstr(edresult, Len(edresult) - InStr(edresult, "/", CompareMethod.Binary) + 1)
        If InStr(eng, ")", CompareMethod.Binary) > 0 Then
            ' This drops everything up to the first ")" plus the following character. In the
            ' example "/(n) " goes, leaving "cat/(P)/", which becomes "cat/" after the tag
            ' removals below.
            eng = rightstr(eng, Len(eng) - (InStr(eng, ")", CompareMethod.Binary) + 1))
        End If
        eng = Replace(eng, "(1)", "", , , CompareMethod.Binary)
        eng = Replace(eng, "(2)", "", , , CompareMethod.Binary)
        eng = Replace(eng, "(P)/", "", , , CompareMethod.Binary)
        eng = Replace(eng, "(pol)", "", , , CompareMethod.Binary)
        eng = Replace(eng, "(uk)", "", , , CompareMethod.Binary)
        eng = Replace(eng, "(arch)", "", , , CompareMethod.Binary)
        eng = Replace(eng, "(col)", "", , , CompareMethod.Binary)
        eng = Replace(eng, "(n)", "", , , CompareMethod.Binary)

        ' The trailing slash is removed before the remaining slashes become " | " separators
        ' between senses.
        If rightstr(eng, 1) = "/" Then eng = leftstr(eng, Len(eng) - 1)
        eng = Replace(eng, "/", " | ", , , CompareMethod.Binary)
        eng = Replace(eng, "  ", " ", , , CompareMethod.Binary)
        ' "K [k]" splits at "[" into kanji "K" and kana "k". A row with no brackets uses the same
        ' text for both.
        If InStr(kana, "[", CompareMethod.Binary) > 0 Then
            kanji = RalnoVelGetItem(kana, "[", 0)
            kana = Replace(RalnoVelGetItem(kana, "[", 1), "]", "", , , CompareMethod.Binary)
        Else
            kanji = kana
        End If
        eng = Trim(eng)
        kanji = Trim(kanji)
        kana = Trim(kana)
        Return kanji & " (" & kana & ") :: " & eng
    End Function

    Private Sub btnClipBoard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClipBoard.Click
        Dim temp As String
        If LstResults.SelectedIndex < 0 Then Exit Sub
        ' Example rows, marked "#eg:", are copied unchanged; other rows are copied in the
        ' selectedtrans format.
        If InStr(LstResults.SelectedItem.ToString, "#eg:", CompareMethod.Binary) > 0 Then
            My.Computer.Clipboard.SetText(LstResults.SelectedItem.ToString)
            Exit Sub
        End If
        My.Computer.Clipboard.SetText(selectedtrans("", "", ""))
        ' Recording the copied text in lastclip keeps Timer1 from treating this copy as new input
        ' and searching for it.
        temp = leftstr(LTrim(RTrim(LCase(My.Computer.Clipboard.GetText))), 30)
        lastclip = temp
    End Sub

    Private Sub btnShow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnShow.Click
        Dim temp, ikanji, ikana As String
        If LstResults.SelectedIndex < 0 Then Exit Sub
        If InStr(LstResults.SelectedItem.ToString, "#eg:", CompareMethod.Binary) > 0 Then
            MsgBox(LstResults.SelectedItem.ToString)
            Exit Sub
        End If
        ikanji = ""
        ikana = ""
        temp = ""
        selectedtrans(ikanji, ikana, temp)
        MsgBox("e:" & Trim(temp) & vbCrLf & "Kan:" & Trim(ikanji) & vbCrLf & "kan:" & Trim(ikana))
    End Sub

    Private Sub BtnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnAdd.Click
        If LstResults.SelectedIndex < 0 Then Exit Sub
        If InStr(LstResults.SelectedItem.ToString, "#eg:", CompareMethod.Binary) > 0 Then Exit Sub
        Dim ikanji, ikana As String
        ikanji = ""
        ikana = ""
        Dim temp2 As String
        temp2 = ""
        'add word:
        'New Word with autoexit set to true; meaning when saved it will close.
        Dim result As String = selectedtrans(ikanji, ikana, temp2)
        ' Keeps only the text before "~", which for kanji rows drops the code list after the
        ' meanings.
        temp2 = RalnoVelGetItem(temp2, "~", 0)
        Dim frmk As New frmNewWord(temp2, ikanji, ikana, True)
        frmk.Show()
    End Sub

    Private Sub btnOnTop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOnTop.Click
        ' The button caption names the mode a click switches to: "Normal" is shown while the
        ' window is on top.
        If btnOnTop.Text = "Normal" Then
            btnOnTop.Text = "Always On Top"
            Me.TopMost = False
        Else
            btnOnTop.Text = "Normal"
            Me.TopMost = True
        End If
    End Sub

    Private Sub BtnEgSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnEgSearch.Click
        If TxtSearchFor.Text = "" Then Exit Sub
        colorme()
        'example sentances search:
        LstResults.Items.Clear()
        ' The file is opened by its bare name, so it is looked up relative to the current
        ' directory.
        Esearch("examples")
    End Sub

    Private Sub Timer2_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        ' Runs once: it disables itself, then puts focus in the search box.
        Timer2.Enabled = False
        Me.Focus()
        TxtSearchFor.Focus()
    End Sub

    Private Sub BtnNameSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnNameSearch.Click
        If TxtSearchFor.Text = "" Then Exit Sub
        colorme()
        'name search
        LstResults.Items.Clear()
        Nsearch("c:\enamdict")
        Exit Sub
    End Sub

    Private Sub LstResults_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LstResults.SelectedIndexChanged
        'Abort the two threaded examples and ksearch iff they are still going. If they finish in time, other wise they'll be aborted. (all results will show)
        If Thread2 IsNot Nothing Then
            Try
                If Thread2.IsAlive Then Thread2.Abort()
            Catch ex As Exception

            End Try
        End If
        If Thread3 IsNot Nothing Then
            Try
                If Thread3.IsAlive Then Thread3.Abort()
            Catch ex As Exception

            End Try
        End If
        Dim ikana, ikanji, ieng As String
        ikana = ""
        ikanji = ""
        ieng = ""
        selectedtrans(ikanji, ikana, ieng)
        RtbAdvancedResults.Clear()
        RtbAdvancedResults.SelectionColor = Color.Cyan
        RtbAdvancedResults.SelectedText = Trim(ikanji)
        RtbAdvancedResults.SelectionColor = Color.Magenta
        RtbAdvancedResults.SelectedText = "  -  " & Trim(ikana) & vbCrLf
        RtbAdvancedResults.SelectionColor = Color.Yellow
        RtbAdvancedResults.SelectedText = Trim(ieng) & vbCrLf & vbCrLf
        esearchfile = "examples"
        If mylanguage = 3 Then
            ' When mylanguage is 3 the example search uses the English text from engtrim, up to
            ' any "(" and lowercased. Otherwise it uses the kanji form.
            esearchfor = engtrim(ieng)
            esearchfor = LCase(Trim(RalnoVelGetItem(esearchfor, "(", 0)))
        Else
            esearchfor = Trim(ikanji)
        End If
        ' When nothreads is nonzero both lookups run inline on the UI thread before this handler
        ' returns. Either way Timer1 does the printing.
        If nothreads = 0 Then
            Thread2 = New Thread(AddressOf Esearch2)
            Thread2.Start()
            Thread3 = New Thread(AddressOf ksearch2)
            Thread3.Start()
        Else
            Esearch2() : ksearch2()
        End If
    End Sub

    Private Sub Timer3_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer3.Tick
        ' Runs once per smart search. Selecting index 0 raises SelectedIndexChanged, which starts
        ' the detail lookups for the top result.
        Timer3.Enabled = False
        If LstResults.Items.Count > 0 Then LstResults.SelectedIndex = 0
    End Sub
End Class
