''' <summary>One test for each job of the Search window.</summary>
Public Class JobTests
    Inherits Fixture

    ''' <summary>
    ''' Settings come from MouseFlash.ini in the test folder, and a .scores.bak beside the list
    ''' stands for a save that did not finish; main is expected to report the recovery, replace the
    ''' scores with the backup's lines and delete the backup.
    ''' </summary>
    <Fact>
    Public Sub StartReadsSettingsAndRecoveredScoresAndExitSavesThem()
        IO.File.WriteAllLines("MouseFlash.ini", {"Language=3", "nothreads=0"})
        WriteList("list.txt", "猫 (ねこ) :: cat", "犬 (いぬ) :: dog")
        IO.File.WriteAllLines("list.txt.scores", {"猫\9\\0"}, Text.Encoding.Unicode)
        IO.File.WriteAllLines("list.txt.scores.bak", {"猫\-4\\0", "犬\2\\0"}, Text.Encoding.Unicode)
        Dim shown As Boolean = False
        ' The step waits for the Search window that main shows and closes it, so main can return;
        ' shown records that the window did appear.
        OnTick(Function()
                   Dim f As frmSearch = OpenForm(Of frmSearch)()
                   If f Is Nothing Then Return False
                   shown = True
                   f.Close()
                   Return True
               End Function)
        ' Sub main loads the list named on its command line; the test host's own arguments name no
        ' list, so the list is loaded first, as main would.
        loadFile("list.txt", False)
        mycode.main()
        Assert.True(shown)
        Assert.Equal(3, mylanguage)
        Assert.Equal(0, nothreads)
        Assert.Contains("Recovering Backup Scores", Boxes)
        ' Only the backup's two lines remain, so the current file's 猫\9 line is replaced, not
        ' merged.
        Assert.Equal({"猫\-4\\0", "犬\2\\0"}, ReadList("list.txt.scores"))
        Assert.False(IO.File.Exists("list.txt.scores.bak"))
    End Sub

    ''' <summary>
    ''' Rows marked "** " come first, the first row gets selected, and with ten or fewer hits in
    ''' edict_sub the search goes on into edict and kanjidic.
    ''' </summary>
    <Fact>
    Public Sub SmartSearchRanksImportantRowsFirstFallsBackToEdictAndSelectsTheFirstRow()
        Dim f As frmSearch = OpenSearch("ねこ")
        Click(f.BtnSmartSearch)
        ' The selection may come after the click returns, so the message loop is run until row 0
        ' is selected.
        Assert.True(Pump(Function() f.LstResults.SelectedIndex = 0))
        Dim r As String() = Rows(f)
        ' The test does not fix the order of the two marked rows, so it sorts them ordinally
        ' before comparing: ねこ車's reading starts with ねこ and 猫's reading is ねこ, while 子猫's reading
        ' こねこ does not start with it.
        Assert.Equal({"** ねこ車 [ねこぐるま] /(n) wheelbarrow/", "** 猫 [ねこ] /(n) (1) cat/(2) shamisen/(P)/"}, r.Take(2).OrderBy(Function(x) x, StringComparer.Ordinal))
        Assert.Contains("子猫 [こねこ] /(n) kitten/", r)
        Assert.Contains(r, Function(x) x.StartsWith("猫 [ビョウ ねこ] / (Kanji) cat ~"))
        ' Four rows means the 猫 line found in both edict_sub and edict is listed once, and neither
        ' 犬 entry matches.
        Assert.Equal(4, r.Length)

        ' More than ten hits in edict_sub leave edict and kanjidic out.
        WriteEuc("edict_sub", Enumerable.Range(1, 11).Select(Function(i) "犬" & i & " [いぬ] /(n) dog " & i & "/").ToArray())
        f.TxtSearchFor.Text = "いぬ"
        Click(f.BtnSmartSearch)
        ' Exactly eleven rows: with eleven edict_sub hits, no edict line and no kanjidic entry for
        ' 犬 is added.
        Assert.Equal(11, f.LstResults.Items.Count)

        f.TxtSearchFor.Text = "zzz"
        Click(f.BtnSmartSearch)
        ' A search with no hit leaves a single "No results" row rather than an empty list.
        Assert.Equal({"No results"}, Rows(f))

        ' Typed capitals match the lowercased lines.
        f.TxtSearchFor.Text = "Cat"
        Click(f.BtnSmartSearch)
        Assert.Contains("** 猫 [ねこ] /(n) (1) cat/(2) shamisen/(P)/", Rows(f))
    End Sub

    ''' <summary>
    ''' With edict_sub deleted, a full search still lists edict words and the kanjidic entry.
    ''' </summary>
    <Fact>
    Public Sub FullSearchReadsEdictAndKanjidic()
        IO.File.Delete("edict_sub")
        Dim f As frmSearch = OpenSearch("いぬ")
        Click(f.BtnFullSearch)
        Dim r As String() = Rows(f)
        Assert.Contains("** 犬 [いぬ] /(n) dog/(P)/", r)
        Assert.Contains("山犬 [やまいぬ] /(n) wild dog/", r)
        Assert.Contains(r, Function(x) x.StartsWith("犬 [ケン いぬ] / (Kanji) dog ~"))
        ' Three rows: 犬, whose reading is exactly いぬ, is marked; 山犬, whose reading only contains
        ' いぬ, is not; the third is the kanjidic entry.
        Assert.Equal(3, r.Length)
    End Sub

    <Fact>
    Public Sub EgSearchListsExampleSentences()
        Dim f As frmSearch = OpenSearch("猫")
        Click(f.BtnEgSearch)
        ' The B: line also contains 猫 but is not expected; only the A: line is listed, prefixed
        ' "#eg: ", with its #ID kept.
        Assert.Equal({"** #eg: 猫が好きです。" & vbTab & "I like cats.#ID=1_2"}, Rows(f))
    End Sub

    <Fact>
    Public Sub NameSearchReadsEnamdictAndStopsAtAThousandRows()
        ' A folder literally named c: inside the test folder receives the name dictionary at
        ' c:/enamdict.
        IO.Directory.CreateDirectory("c:")
        WriteEuc("c:/enamdict", Enumerable.Range(1, 1005).Select(Function(i) "根子" & i & " [ねこ] /(s) Neko/").ToArray())
        ' Under Mono's path mapping, File.Exists looks for the literal name while reading follows the
        ' mapped one, so the folder holds both, as the README's working folder does.
        Process.Start("ln", "-s c:/enamdict ""c:\enamdict""").WaitForExit()
        Dim f As frmSearch = OpenSearch("ねこ")
        Click(f.BtnNameSearch)
        ' Of 1005 matching lines, only 1000 rows are listed.
        Assert.Equal(1000, f.LstResults.Items.Count)
        Assert.Contains("** 根子1 [ねこ] /(s) Neko/", Rows(f))
    End Sub

    <Fact>
    Public Sub SelectedRowShowsWordKanjiAndExamplesWithTheWordInRed()
        ' The detail panel is checked once with nothreads 1 and once with 0.
        For Each threads As Integer In {1, 0}
            nothreads = threads
            Dim f As frmSearch = OpenSearch("ねこ")
            Click(f.BtnFullSearch)
            SelectRow(f, "** 猫")
            ' Examples may be added after the selection returns, so the loop is pumped until they
            ' show.
            Assert.True(Pump(Function() f.RtbAdvancedResults.Text.Contains("I like cats.")), "examples with nothreads=" & threads)
            Dim shown As String = f.RtbAdvancedResults.Text.Replace(vbCr, "")
            ' The panel opens with the word, two spaces, a dash and the reading, then the meanings
            ' joined by " | " with the (n), (1), (2) and (P) tags removed.
            Assert.StartsWith("猫  -  ねこ" & vbLf & "cat | shamisen", shown)
            ' The kanjidic part shows the kanji with the number from its L244 field, its readings,
            ' and the meaning indented on the next line.
            Assert.Contains("猫 (244) - ビョウ ねこ " & vbLf & "   cat", shown)
            ' Mono's RichTextBox takes a new colour only at the start of a line, so the rest of the
            ' sentence, meant in lime, is red there too.
            f.RtbAdvancedResults.Select(f.RtbAdvancedResults.Text.IndexOf("猫が好きです。"), 1)
            Assert.Equal(Color.Red, f.RtbAdvancedResults.SelectionColor)
            ' Each pass disposes its window so that only one Search window is open.
            f.Dispose()
        Next

        ' Without kanjidic the examples still show.
        IO.File.Delete("kanjidic")
        Dim g As frmSearch = OpenSearch("ねこ")
        Click(g.BtnFullSearch)
        SelectRow(g, "** 猫")
        Assert.True(Pump(Function() g.RtbAdvancedResults.Text.Contains("I like cats.")))
    End Sub

    <Fact>
    Public Sub AddToWordlistSavesTheNewWordAndDowngradesAWordAlreadyThere()
        WriteList("list.txt", "猫 (ねこ) :: cat", "犬 (いぬ) :: dog")
        ' Loading the list makes list.txt the file the saved word is appended to.
        loadFile("list.txt")
        Dim f As frmSearch = OpenSearch("ねこ")
        Click(f.BtnFullSearch)
        SelectRow(f, "子猫")
        Click(f.BtnAdd)
        Dim w As frmNewWord = OpenForm(Of frmNewWord)()
        ' The new-word window opens filled from the selected row: kanji, reading and meaning.
        Assert.Equal({"子猫", "こねこ", "kitten"}, {w.TxtKanji.Text, w.TxtKana.Text, w.TxtMeaning.Text})
        w.TxtMeaning.Text = "kitty"
        Click(w.BtnSave)
        ' The window is disposed after the save, as this path closes it once the word is written.
        Assert.True(w.IsDisposed)
        ' The appended line keeps the list's format and its UTF-16 encoding, with the edited
        ' meaning.
        Assert.Equal("子猫 (こねこ) :: kitty", ReadList("list.txt").Last())
        ' Three words are loaded now, so the highest index is 2.
        Assert.Equal(2, MaxData)

        SelectRow(f, "** 猫")
        Click(f.BtnAdd)
        ' The tick records the message box that saving a known word raises, then stops.
        OnTick(Function() Boxes.Count > 0)
        Click(OpenForm(Of frmNewWord)().BtnSave)
        Assert.Equal({"Already in wordlist!"}, Boxes)
        ' 猫, at index 0, ends with a score of -5, and no third word is appended.
        Assert.Equal(-5, CInt(DataScore(0)))
        Assert.Equal(3, ReadList("list.txt").Length)

        ' A word list saved as UTF-8 gets its new words in UTF-8.
        IO.File.WriteAllLines("utf8.txt", {"猫 (ねこ) :: cat"})
        ' WordFile and MaxData are reset as the fixture does, so utf8.txt loads as the only list.
        WordFile = "" : MaxData = -1
        loadFile("utf8.txt")
        SelectRow(f, "子猫")
        Click(f.BtnAdd)
        Click(OpenForm(Of frmNewWord)().BtnSave)
        ' File.WriteAllLines writes UTF-8 by default, and the appended line is expected in that
        ' same encoding, so the file reads back whole with the default reader.
        Assert.Equal({"猫 (ねこ) :: cat", "子猫 (こねこ) :: kitten"}, IO.File.ReadAllLines("utf8.txt"))
    End Sub

    <Fact>
    Public Sub CopyAndShowGiveTheSelectedRowsParts()
        Dim f As frmSearch = OpenSearch("ねこ")
        Click(f.BtnFullSearch)
        SelectRow(f, "** 猫")
        Click(f.btnClipBoard)
        ' The copy takes the same "kanji (reading) :: meanings" form as a word list line.
        Assert.Equal("猫 (ねこ) :: cat | shamisen", Clipboard.GetText())
        ' The step is armed before the click because the message box that Show raises would
        ' otherwise keep the test waiting.
        OnTick(Function() Boxes.Count > 0)
        Click(f.btnShow)
        ' The box holds three lines, e:, Kan: and kan:, joined by CR LF.
        Assert.Equal({"e:cat | shamisen" & vbCrLf & "Kan:猫" & vbCrLf & "kan:ねこ"}, Boxes)
    End Sub

    <Fact>
    Public Sub AlwaysOnTopToggles()
        Dim f As frmSearch = OpenSearch("")
        ' The button's text names the state that the next click gives.
        Click(f.btnOnTop)
        Assert.True(f.TopMost)
        Assert.Equal("Normal", f.btnOnTop.Text)
        Click(f.btnOnTop)
        Assert.False(f.TopMost)
        Assert.Equal("Always On Top", f.btnOnTop.Text)
    End Sub

    <Fact>
    Public Sub ShortClipboardTextIsSearchedByItself()
        ' The clipboard holds other text before the window opens, so the window is expected to
        ' pick up the later change to いぬ.
        Clipboard.SetText("start")
        Dim f As frmSearch = OpenSearch("")
        Clipboard.SetText("いぬ")
        ' The change alone starts a search and selects its first row.
        Assert.True(Pump(Function() f.LstResults.SelectedIndex = 0))
        Assert.Equal("いぬ", f.TxtSearchFor.Text)
        Assert.Contains("** 犬 [いぬ] /(n) dog/(P)/", Rows(f))

        ' Text of 24 characters or more is left alone.
        Clipboard.SetText(New String("ね"c, 24))
        ' One second of the message loop gives the window time to see the long text; the search
        ' box must still hold いぬ.
        Pump(Function() False, 1)
        Assert.Equal("いぬ", f.TxtSearchFor.Text)
    End Sub

    <Fact>
    Public Sub EnglishModeSearchesMeaningsWithoutKanjidic()
        ' Language 3 matches the typed text against meanings.
        mylanguage = 3
        Dim f As frmSearch = OpenSearch("cat")
        Click(f.BtnSmartSearch)
        Assert.True(Pump(Function() f.RtbAdvancedResults.Text.Contains("I like cats.")))
        ' Only 猫 matches: kitten and wheelbarrow do not contain "cat", and no kanjidic row is
        ' listed.
        Assert.Equal({"** 猫 [ねこ] /(n) (1) cat/(2) shamisen/(P)/"}, Rows(f))
        ' The search box is switched to alphabetic input.
        Assert.Equal(ImeMode.Alpha, f.TxtSearchFor.ImeMode)
    End Sub
End Class
