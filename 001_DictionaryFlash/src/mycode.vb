' Keeps a flashcard word list in parallel module-level arrays, fills them from a word file and its
' companion .scores file, and writes the scores back on exit. main loads the file named on the
' command line, shows frmsearch modally, then calls savescores. addword appends new words to the
' arrays and to the word file. It hands each new index to findeg on a background thread through
' threadans, and findeg caches an example sentence that GetExample finds in the examples file. A
' word is identified by DataK and DataH together, while saved scores are matched back by DataK
' alone.
Imports System.IO
Imports System.Threading

Module mycode
    ''' <summary>
    ''' Index i in DataK, DataH, DataE, DataEg, DataEgCount and DataScore describes the same word,
    ''' and only indexes 0 to MaxData are in use.
    ''' </summary>
    Public DataK(16384) As String
    Public DataH(16384) As String
    Public DataE(16384) As String

    Public DataEg(16384) As String
    ''' <summary>
    ''' 0 means the examples have not been counted yet, and -1 means the examples file had no match,
    ''' so findeg skips a rescan.
    ''' </summary>
    Public DataEgCount(16384) As Integer
    Public DataScore(16384) As String
    Public WordFile As String
    ' The encoding loadFile read the word file in, which new words are appended in.
    Public WordEncoding As System.Text.Encoding = System.Text.Encoding.Unicode
    Public Score As Integer = 0
    Public questions As Integer = 0
    Public qformx As Integer = -1
    Public qformy As Integer = -1
    Public retestbias As Integer = 2
    ''' <summary>
    ''' -1 means no words are loaded, so every loop over 0 to MaxData does nothing.
    ''' </summary>
    Public MaxData As Integer = -1
    Public fontscale As Single = 3
    Public quizlength As Integer = 2
    Function engtrim(lin) As String
        engtrim = Trim(RalnoVelGetItem(lin, "|", 0))
    End Function

    ''' <summary>
    ''' Index handed to findeg; -1 means no lookup is pending or running, which addword checks
    ''' before it starts another thread.
    ''' </summary>
    Public threadans As Integer = -1
    Sub findeg()
        If threadans = -1 Then Exit Sub

        Dim x As String = ""

        Dim tc As Integer = DataEgCount(threadans)
        If tc = 0 Then
            ' Passing -1 makes GetExample return its match count, which is capped at 100.
            tc = Val(GetExample(DataK(threadans), -1))
        End If
        If tc > 0 Then
            ' Picks a 1-based match at random; with tc = 3, Int(Rnd()*3)+1 gives 1, 2 or 3.
            x = GetExample(DataK(threadans), Int(Rnd() * tc) + 1)
            ' Backslashes are stripped because savescores uses \ as its field separator.
            DataEg(threadans) = Trim(Replace(Replace(x, "\", ""), "eg:", ""))
            DataEgCount(threadans) = tc
        Else
            DataEgCount(threadans) = -1
        End If
        ' Resetting to -1 lets addword start the next lookup.
        threadans = -1
    End Sub
    Public mylanguage As Integer = 1
    Public inifile As String = "MouseFlash.ini"
    Sub main()
        nothreads = RalnovelGetIniValue(inifile, "nothreads", 1, False)
        mylanguage = RalnovelGetIniValue(inifile, "Language", 1, False)
        Dim args() As String = System.Environment.GetCommandLineArgs
        If args IsNot Nothing Then
            Try
                ' Index 0 is the program path, so a word file is loaded only when a further
                ' argument exists; load errors are ignored and the program starts with an empty
                ' list.
                If args.GetUpperBound(0) > 0 Then
                    loadFile(args(1), False)
                End If
            Catch ex As Exception

            End Try
        End If
        With New frmsearch
            .ShowDialog()
        End With
        ' Runs only after the dialog closes, so scores are written on a normal exit.
        savescores()
    End Sub
    Public mysearch As Form = Nothing
    Public nothreads As Integer = 0
    Sub savescores()
        If WordFile = "" Then Exit Sub
        ' The old scores stay as .bak until the new file is fully written, and loadFile reads a
        ' .bak in preference, so an interrupted save falls back to the last complete set.
        If IO.File.Exists(WordFile & ".scores") Then
            If IO.File.Exists(WordFile & ".scores.bak") Then
                IO.File.Delete(WordFile & ".scores.bak")
            End If
            Rename(WordFile & ".scores", WordFile & ".scores.bak")
        End If

        Dim fileWriter As New StreamWriter(WordFile & ".scores", False, System.Text.Encoding.Unicode)
        For i = 0 To MaxData
            ' One line per word, in index order: key\score\example\count.
            fileWriter.WriteLine(DataK(i) & "\" & DataScore(i) & "\" & DataEg(i) & "\" & DataEgCount(i))
        Next
        fileWriter.Close()
        If IO.File.Exists(WordFile & ".scores.bak") Then
            IO.File.Delete(WordFile & ".scores.bak")
        End If
    End Sub

    Public answers As String
    Sub loadFile(ByVal filen As String, Optional ByVal downgrade As Boolean = False, Optional ByVal import As Boolean = False)

        'Get word data
        If WordFile = "" Then

            ' Only the first loaded file becomes WordFile, so later imports append to it rather
            ' than replace it.
            WordFile = filen

        End If
        Dim tline As String
        Dim fileReader As StreamReader

        fileReader = New StreamReader(filen)
        While fileReader.Peek() >= 0

            tline = Trim(fileReader.ReadLine())
            ' Blank lines and lines starting with ' are skipped.
            If Len(tline) > 0 And leftstr(tline, 1) <> "'" Then
                Dim tk, th, teng As String
                tk = Trim(RalnoVelGetItem(tline, "(", 0))
                th = Trim(ncoregetbetween(tline, "(", ")"))

                teng = Trim(RalnoVelGetItem(tline, ":", 2)) & Trim(RalnoVelGetItem(tline, ":", 3))
                ' A line without ':' takes its meaning from the line after it, with "Meaning:" and
                ' any colons removed.
                If InStr(tline, ":") = 0 Then
                    tline = fileReader.ReadLine()
                    teng = Trim(Replace(Replace(tline, "Meaning:", ""), ":", ""))
                End If
                Dim isok As Boolean = True
                For q = 0 To MaxData
                    ' Duplicates are found by key and reading together; with downgrade, a repeated
                    ' word loses 5 points, so 3 becomes -2.
                    If DataK(q) = tk And DataH(q) = th Then
                        isok = False
                        If downgrade Then
                            DataScore(q) = DataScore(q) - 5
                        End If
                    End If
                Next
                If isok Then
                    MaxData = MaxData + 1
                    DataK(MaxData) = tk
                    DataH(MaxData) = th
                    DataE(MaxData) = leftstr(teng, 60)

                    If import Then
                        Dim file As StreamWriter
                        ' Imported words are written to WordFile in the form key (reading) ::
                        ' meaning.
                        Dim curline As String = tk & " (" & Trim(th) & ") :: " & Trim(teng)
                        file = New StreamWriter(WordFile, True, WordEncoding)
                        file.WriteLine(curline)
                        file.Close()
                    End If
                End If
            End If
        End While
        ' CurrentEncoding reflects any detected byte order mark only after reading, so it is
        ' captured here for later appends.
        If filen = WordFile Then WordEncoding = fileReader.CurrentEncoding
        fileReader.Close()
        Dim scorefile As String = filen & ".scores"

        If IO.File.Exists(filen & ".scores.bak") Then
            scorefile = filen & ".scores.bak"
            MsgBox("Recovering Backup Scores")
        End If
        If Dir(scorefile) <> "" Then

            fileReader = New StreamReader(scorefile)
            Dim tline2 As String
            Dim firstline As Boolean = False

            Do While fileReader.Peek() >= 0
                tline2 = fileReader.ReadLine()

                If firstline Then
                Else
                    Dim rtk As String = RalnoVelGetItem(tline2, "\", 0)
                    For i = 0 To MaxData
                        ' Score lines match on the trimmed key only, so every word sharing a key
                        ' receives the same values.
                        If Trim(DataK(i)) = Trim(rtk) Then
                            DataScore(i) = Val(RalnoVelGetItem(tline2, "\", 1))
                            DataEg(i) = leftstr(RalnoVelGetItem(RalnoVelGetItem(tline2, "\", 2), Chr(9), 0), 60)
                            DataEgCount(i) = Val(RalnoVelGetItem(tline2, "\", 3))
                            ' Scores are floored at -20, so a stored -35 loads as -20.
                            If DataScore(i) < -20 Then
                                DataScore(i) = -20
                            End If
                        End If
                    Next
                End If
            Loop
            fileReader.Close()
        End If

    End Sub

    Public minprob As Integer = -999
    Public maxprob As Integer = 999
    Sub domessagebox(ByVal lin)
        MsgBox(lin)
    End Sub
    Function rightstr(ByVal Lin As String, ByVal i As Integer)
        ' Counts below 1 return empty text instead of reaching Left or Right, which reject
        ' negative lengths.
        If i < 1 Then
            Return ""
        End If
        Return Microsoft.VisualBasic.Right(Lin, i)
    End Function
    Function leftstr(ByVal lin As String, ByVal i As Integer)
        If i < 1 Then
            Return ""
        End If
        Return Microsoft.VisualBasic.Left(lin, i)
    End Function
    Sub colorlabel(ByVal labelx)
        If labelx Is Nothing Then Exit Sub
        ' Int(Rnd()*6) yields 0 to 5, and each value has its own case.
        Select Case Int(Rnd() * 6)
            Case Is = 0
                labelx.forecolor = Color.Magenta
            Case Is = 1
                labelx.forecolor = Color.Yellow
            Case Is = 2
                labelx.forecolor = Color.Cyan
            Case Is = 3
                labelx.forecolor = Color.Red
            Case Is = 4
                labelx.forecolor = Color.Lime
            Case Is = 5
                labelx.forecolor = Color.DeepSkyBlue
        End Select
    End Sub
    Function randomcolor() As Color
        ' Uses the same six colours as colorlabel, except that magenta and red are lighter custom
        ' ARGB values.
        Select Case Int(Rnd() * 6)
            Case Is = 0
                Return Color.FromArgb(255, 255, 64, 255)
            Case Is = 1
                Return Color.Yellow
            Case Is = 2
                Return Color.Cyan
            Case Is = 3
                Return Color.FromArgb(255, 255, 64, 64)
            Case Is = 4
                Return Color.Lime
            Case Is = 5
                Return Color.DeepSkyBlue
        End Select
    End Function

    Function addword(ByVal kanji As String, ByVal kana As String, ByVal eng As String, ByVal thread1 As Thread, ByVal lin As String)

        Dim newword As Boolean = True
        For i = 0 To MaxData
            If DataK(i) = kanji And DataH(i) = kana Then
                ' A re-added word loses 5 points and is capped at 0, so 12 becomes 0 and -3
                ' becomes -8.
                DataScore(i) = DataScore(i) - 5
                If DataScore(i) > 0 Then DataScore(i) = 0
                newword = False
            End If

        Next
        If newword Then
            MaxData = MaxData + 1
            DataK(MaxData) = kanji
            DataH(MaxData) = kana
            DataE(MaxData) = eng


            Dim file As StreamWriter


            ' The caller's raw line is appended as given, in the encoding the word file was read
            ' in.
            file = New StreamWriter(WordFile, True, WordEncoding)

            ' Write the text to the file, including the carriage return.
            file.WriteLine(lin)
            file.Close()

            ' Only one example lookup runs at a time; if one is busy, the new word gets none now
            ' and its DataEgCount stays 0.
            If threadans = -1 Then
                threadans = MaxData
                thread1 = New System.Threading.Thread(AddressOf findeg)
                thread1.Start()
            End If

        Else
            MsgBox("Already in wordlist!")
        End If


    End Function

    Function GetExample(ByVal find As String, Optional ByVal findnum As Integer = 1, Optional ByVal onlyexact As Boolean = False) As String
        Dim examplefile As String

        Dim retlin As String = ""
        ' This is a relative path, so the file is looked for in the current directory and read as
        ' EUC-JP.
        examplefile = "examples"
        If find = "" Then Return ""
        find = LCase(find)
        If IO.File.Exists(examplefile) = False Then Return ""
        Dim found As Integer = 0
        Dim lasta As String = ""
        Dim fileReader As StreamReader = New StreamReader(examplefile, System.Text.Encoding.GetEncoding("EUC-JP"))
        ' Scanning stops after 100 matches, which also caps the count returned for findnum -1.
        While fileReader.EndOfStream = False And found < 100
            Dim tline As String = fileReader.ReadLine
            ' Tracks the most recent "A:" line, which is what a match returns.
            If leftstr(tline, 2) = "A:" Then
                lasta = tline
            End If

            ' Both the line and find are lowercased. Exact mode tests only the most recent "A:"
            ' line.
            If (InStr(LCase(tline), find) > 0 And onlyexact = False) Or (InStr(LCase(lasta), find) > 0 And onlyexact = True) Then
                ' "A:" becomes "eg:" and backslashes are dropped; findeg later strips "eg:" as
                ' well.
                lasta = RalnoVelGetItem(Replace(Replace(lasta, "A:", "eg:"), "\", ""), "#", 0)
                If retlin = "" Then retlin = lasta
                found = found + 1

                ' With findnum 2, the second matching line is returned at once.
                If findnum = found Then
                    fileReader.Close()
                    Return lasta
                End If
            End If

        End While

        fileReader.Close()

        ' A negative findnum returns the match count as text; otherwise the result is the first
        ' match or "No Example", so findnum 5 with 3 matches returns the first one.
        If findnum < 0 Then
            retlin = found
        Else
            If retlin = "" Then retlin = "No Example"
        End If
        Return retlin
    End Function

End Module
