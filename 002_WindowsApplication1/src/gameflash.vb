''' <summary>
''' Keeps a flash-card quiz's word list in parallel global arrays. It loads the list from a text
''' file and a companion ".scores" file, runs one game mode, and writes the scores back. main reads
''' options and the window position from an ini file and takes the word file from the command line
''' or a file dialog. It then calls loadFile and shows a picture grid, a rifle range, or up to four
''' question rounds, each followed by a score window, and calls savescores last. GetExample and
''' findeg fetch example sentences for the entry indexed by threadans from an "examples" file,
''' caching them in DataEg and DataEgCount.
''' </summary>
Module gameflash
    ''' <summary>
    ''' The six Data arrays share one index, 0 to MaxData. Each has slots 0 to 16384.
    ''' </summary>
    Public DataK(16384) As String
    Public DataH(16384) As String
    Public DataE(16384) As String
    Public DataEg(16384) As String
    ''' <summary>
    ''' 0 means not yet searched, -1 means no example was found, and a positive value is the number
    ''' of matching example lines.
    ''' </summary>
    Public DataEgCount(16384) As Integer
    Public DataScore(16384) As String
    Public minprob As Integer = -999 'give -999 to 999 chances
    Public maxprob As Integer = 999 'give -999 to 999 chances
    Public answers As String
    Public retestbias As Integer = 2
    Public Score As Integer = 0
    Public questions As Integer = 0
    Public wordfile As String
    ' The encoding loadFile read the word file in, which imported words are appended in.
    Public WordEncoding As System.Text.Encoding = System.Text.Encoding.Unicode
    Public qformx As Integer = -1
    ''' <summary>
    ''' Entry whose example findeg should fetch. -1 means none is pending, and findeg resets it to
    ''' -1 when done.
    ''' </summary>
    Public threadans As Integer = -1
    Public qformy As Integer = -1
    ''' <summary>
    ''' Index of the last filled entry. -1 means no words are loaded.
    ''' </summary>
    Public MaxData As Integer = -1
    Public mylanguage As Integer = 1
    Public nothreads As Integer = 0
    Public inifile As String = "MouseFlash.ini"

    ''' <summary>
    ''' Reads the "examples" file as EUC-JP and counts matching lines in i. It returns the
    ''' findnum-th match with "A:" turned into "eg:", backslashes dropped, and only item 0 before
    ''' "#" kept. A findnum of 0, or one above the match count, yields the first match.
    ''' </summary>
    Function GetExample(ByVal find As String, Optional ByVal findnum As Integer = 1, Optional ByVal onlyexact As Boolean = False) As String

        Dim exfile As String
        Dim i As Integer
        Dim newexample As String = ""

        exfile = "examples"
        If find = "" Then Return ""
        find = LCase(find)
        If Not IO.File.Exists(exfile) Then Return newexample
        i = 0
        Dim line As String = ""
        Dim fileReader As New IO.StreamReader(exfile, System.Text.Encoding.GetEncoding("EUC-JP"))
        ' Scanning stops after 100 matches, so counts never exceed 100.
        Do While Not fileReader.EndOfStream And i < 100
            Dim lin As String = fileReader.ReadLine()
            If leftstr(lin, 2) = "A:" Then line = lin
            ' Without onlyexact any line may match, but the text returned is always the most
            ' recent "A:" line. Both the file line and find are lowercased.
            If (InStr(LCase(lin), find) > 0 And Not onlyexact) Or (InStr(LCase(line), find) > 0 And onlyexact) Then
                line = RalnoVelGetItemModule.RalnoVelGetItem(Replace(Replace(line, "A:", "eg:"), "\", ""), "#", 0)
                If newexample = "" Then
                    newexample = line
                End If
                i += 1
                ' With findnum 2, the second matching line returns at once. Because i is
                ' incremented before this test, a findnum of 0 or below never returns here.
                If findnum = i Then
                    newexample = line
                    fileReader.Close()
                    Return newexample
                End If

            End If
        Loop
        fileReader.Close()
        ' A negative findnum returns the match count as text. For example, 3 matches give "3",
        ' which findeg converts with Val.
        If findnum < 0 Then
            newexample = i
        Else
            If newexample = "" Then
                newexample = "No Example"
            End If
        End If
        Return newexample
    End Function

    ''' <summary>
    ''' Counts the examples only once per entry, then picks one at random. For example, maxv 4 gives
    ''' Int(Rnd()*4)+1, which is in 1..4. A stored -1 is neither 0 nor positive, so a word without
    ''' examples is never searched again.
    ''' </summary>
    Sub findeg()
        If threadans = -1 Then Exit Sub
        Dim exam As String = ""
        Dim maxv As Integer = DataEgCount(threadans)
        If maxv = 0 Then
            maxv = Val(GetExample(DataK(threadans), -1, False))
        End If

        If maxv > 0 Then
            exam = GetExample(DataK(threadans), Int(Rnd() * maxv) + 1, False)
            DataEg(threadans) = Trim(Replace(Replace(exam, "\", ""), "eg:", ""))
            DataEgCount(threadans) = maxv
        Else
            DataEgCount(threadans) = -1
        End If
        threadans = -1
    End Sub

    Function rightstr(ByVal Lin As String, ByVal i As Integer) As Object
        ' Returns "" for counts below 1, because Strings.Left and Strings.Right throw on a
        ' negative length.
        If i < 1 Then Return ""
        rightstr = Strings.Right(Lin, i)
    End Function

    Function leftstr(ByVal lin As String, ByVal i As Integer) As Object
        If i < 1 Then Return ""
        leftstr = Strings.Left(lin, i)
    End Function

    Sub domessagebox(ByVal lin As Object)
        MsgBox(lin)
    End Sub

    <STAThread()>
    Sub main()

        ' Each ini read supplies a default used when the key is absent.
        qformx = RalnovelGetIniValuemodule.RalnoVelGetIniValue(inifile, "QFormX", "-1", False)
        qformy = RalnovelGetIniValuemodule.RalnoVelGetIniValue(inifile, "QFormY", "-1", False)
        mylanguage = RalnovelGetIniValuemodule.RalnoVelGetIniValue(inifile, "Language", 1, False) '1=Japanese, 2=English
        nothreads = RalnovelGetIniValuemodule.RalnoVelGetIniValue(inifile, "nothreads", 1, False)

        Dim mymode = "quiz"
        Dim myfile = ""

        Dim args() As String = System.Environment.GetCommandLineArgs()

        If args IsNot Nothing Then
            Try
                ' args(0) is the program path. When only a file is given, args(2) throws, the
                ' exception is swallowed, and myfile is already set, so the mode stays "quiz".
                If args.GetUpperBound(0) > 0 Then
                    myfile = args(1)
                    mymode = args(2)
                End If
            Catch ex As Exception
            End Try
        End If

        If myfile = "" Then
            Dim openFile As New OpenFileDialog()
            openFile.Filter = "Text files (*.txt)|*.txt"
            openFile.ShowDialog()
            myfile = openFile.FileName
            openFile.Dispose()
        End If
        ' A cancelled dialog leaves FileName empty, and End then terminates the program.
        If myfile = "" Then End
        loadFile(myfile)
        ' Mode names match case-insensitively, and any unknown mode runs the quiz.
        Select Case LCase(mymode)
            Case "picgrid"
                Dim FrmPic As New PicGrid
                FrmPic.ShowDialog()
            Case "riflerange"
                Dim FrmRifle As New RifleRange
                FrmRifle.ShowDialog()
            Case Else
                For looped = 1 To 4
                    Dim Question As New Question(25, -1)
                    Question.ShowDialog()
                    ' A round left unfinished keeps Terminate True. Setting the counter past 4
                    ' then ends the loop after this round's score window.
                    If Question.Terminate Then looped = 999
                    Question.Dispose()
                    Dim FrmScore As New FrmScore
                    FrmScore.ShowDialog()
                    FrmScore.Dispose()
                Next

        End Select
        ' The form position is written back to the user ini file before the scores are saved.
        RalnovelGetIniValuemodule.ralnovelSetIniValue(RalnovelGetIniValuemodule.IniType.IniUser, inifile, "QFormX", qformx)
        RalnovelGetIniValuemodule.ralnovelSetIniValue(RalnovelGetIniValuemodule.IniType.IniUser, inifile, "QFormY", qformy)

        savescores()

    End Sub

    ''' <summary>
    ''' labelx is untyped, so ForeColor is set late-bound. Int(Rnd()*6) yields 0..5, picking one of
    ''' six colours.
    ''' </summary>
    Sub colorlabel(ByVal labelx)

        Dim colornum As Integer = Int(Rnd() * 6)

        Select Case colornum
            Case 0
                labelx.ForeColor = Color.Magenta
            Case 1
                labelx.ForeColor = Color.Yellow
            Case 2
                labelx.ForeColor = Color.Cyan
            Case 3
                labelx.ForeColor = Color.Red
            Case 4
                labelx.ForeColor = Color.Lime
            Case 5
                labelx.ForeColor = Color.DeepSkyBlue
        End Select

    End Sub

    ''' <summary>
    ''' The old ".scores" file is renamed to ".scores.bak" before writing, and the backup is deleted
    ''' only after the new file is closed. A run that stops midway leaves the backup, which loadFile
    ''' then restores from.
    ''' </summary>
    Sub savescores()
        If System.IO.File.Exists(wordfile + ".scores") Then
            If System.IO.File.Exists(wordfile + ".scores.bak") Then
                System.IO.File.Delete(wordfile + ".scores.bak")
            End If
            Rename(wordfile + ".scores", wordfile + ".scores.bak")
        End If
        Dim sw As New IO.StreamWriter(wordfile + ".scores", False, System.Text.Encoding.Unicode)
        For scorei As Integer = 0 To MaxData
            ' Line format is key\score\example\count, read back by loadFile by item position. With
            ' MaxData -1 the file is written empty.
            sw.WriteLine(DataK(scorei) + "\" + DataScore(scorei) + "\" + DataEg(scorei) + "\" & DataEgCount(scorei))
        Next
        sw.Close()
        If System.IO.File.Exists(wordfile + ".scores.bak") Then
            System.IO.File.Delete(wordfile + ".scores.bak")
        End If
    End Sub

    ''' <summary>
    ''' The first file loaded becomes wordfile, and later calls merge into the same arrays. Blank
    ''' lines and lines starting with "'" are skipped. Lines take the form "key (reading) ::
    ''' meaning".
    ''' </summary>
    Sub loadFile(ByVal filen As String, Optional ByVal downgrade As Boolean = False, Optional ByVal import As Boolean = False)

        If wordfile = "" Then
            wordfile = filen
        End If
        Dim fileReader As New IO.StreamReader(filen)
        Do While fileReader.Peek() >= 0
            Dim retestkline As String = Trim(fileReader.ReadLine)
            If Len(retestkline) > 0 And leftstr(retestkline, 1) <> "'" Then
                Dim retestKanji As String = Trim(RalnoVelGetItemModule.RalnoVelGetItem(retestkline, "(", 0))
                Dim retestKana As String = Trim(RalnoVelGetItemModule.ncoregetbetween(retestkline, "(", ")"))
                Dim retesteng As String = Trim(RalnoVelGetItemModule.RalnoVelGetItem(retestkline, ":", 2)) + Trim(RalnoVelGetItemModule.RalnoVelGetItem(retestkline, ":", 3))
                ' A line with no colon takes its meaning from the next line, with "Meaning:" and
                ' any colons removed.
                If InStr(retestkline, ":") = 0 Then
                    retestkline = fileReader.ReadLine
                    retesteng = Trim(Replace(Replace(retestkline, "Meaning:", ""), ":", ""))
                End If
                Dim newquestion As Boolean = True
                ' An entry is a duplicate only when both key and reading match. With downgrade
                ' set, the duplicate's stored score drops by 5 instead of a new entry being added.
                For myd = 0 To MaxData
                    If DataK(myd) = retestKanji And DataH(myd) = retestKana Then
                        newquestion = False
                        If downgrade Then
                            DataScore(myd) = DataScore(myd) - 5
                        End If
                    End If
                Next
                If newquestion = True Then
                    MaxData = MaxData + 1
                    DataK(MaxData) = retestKanji
                    DataH(MaxData) = retestKana
                    DataE(MaxData) = leftstr(retesteng, 60)
                    ' Imported new words are appended to wordfile in its detected encoding, in the
                    ' same "key (reading) :: meaning" form.
                    If import = True Then
                        Dim WriteTo As New IO.StreamWriter(wordfile, True, WordEncoding)
                        Dim wfline As String = retestKanji + " (" + Trim(retestKana) + ")" + " :: " + Trim(retesteng)
                        WriteTo.WriteLine(wfline)
                        WriteTo.Close()
                    End If
                End If
            End If
        Loop
        ' StreamReader knows the detected encoding only after reading, so it is recorded here and
        ' only for the main word file.
        If filen = wordfile Then WordEncoding = fileReader.CurrentEncoding
        fileReader.Close()
        Dim scorefile = filen + ".scores"
        ' A leftover backup means the last save did not finish, so scores are read from it
        ' instead.
        If System.IO.File.Exists(filen + ".scores.bak") Then
            scorefile = filen + ".scores.bak"
            MsgBox("Recovering Backup Scores")
        End If
        If Dir(scorefile) <> "" Then
            fileReader = New IO.StreamReader(scorefile)
            Dim newscore As Boolean = False
            Do While fileReader.Peek() >= 0
                Dim retestscore = fileReader.ReadLine
                If Not newscore Then
                    Dim scoreKanji = RalnoVelGetItemModule.RalnoVelGetItem(retestscore, "\", 0)

                    For myd = 0 To MaxData
                        ' Scores match on the trimmed key alone, so every entry sharing a key
                        ' receives the same score.
                        If Trim(DataK(myd)) = Trim(scoreKanji) Then
                            DataScore(myd) = Val(RalnoVelGetItemModule.RalnoVelGetItem(retestscore, "\", 1))
                            ' The example is cut at the first tab and kept to 60 characters, the
                            ' same limit applied to meanings.
                            DataEg(myd) = leftstr(RalnoVelGetItemModule.RalnoVelGetItem(RalnoVelGetItemModule.RalnoVelGetItem(retestscore, "\", 2), Chr(9), 0), 60)
                            DataEgCount(myd) = Val(RalnoVelGetItemModule.RalnoVelGetItem(retestscore, "\", 3))
                            ' Loaded scores are clamped to -20..20. For example, a stored 35
                            ' becomes 20.
                            If DataScore(myd) < -20 Then DataScore(myd) = -20
                            If DataScore(myd) > 20 Then DataScore(myd) = 20
                        End If
                    Next
                End If
            Loop
            fileReader.Close()

        End If

    End Sub

End Module
