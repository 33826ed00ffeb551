''' <summary>The rules that the Search window's jobs rest on.</summary>
Public Class RuleTests
    Inherits Fixture

    <Fact>
    Public Sub GetItemSkipsSeparatorsInsideTheBracketsItIsGiven()
        ' With the quote mark as a bracket, item 1 keeps its quotes and the comma between them.
        Assert.Equal("""b,c""", RalnoVelGetItem("a,""b,c"",d", ",", 1, """"))
        Assert.Equal("d", RalnoVelGetItem("a,""b,c"",d", ",", 2, """"))
        ' With only "(" as a bracket, the quote mark is ordinary text and the comma inside splits
        ' it, so item 1 is "b with its leading quote.
        Assert.Equal("""b", RalnoVelGetItem("a,""b,c"",d", ",", 1, "("))
        ' Two brackets in one string: commas inside (...) and {...} are both skipped.
        Assert.Equal("f(x,y)", RalnoVelGetItem("f(x,y),{p,q}", ",", 0, "({"))
        Assert.Equal("{p,q}", RalnoVelGetItem("f(x,y),{p,q}", ",", 1, "({"))
        Assert.Equal("1", RalnoVelGetItem("f(x,y),{p,q}", ",", -1, "({"))
        ' An index past the last item gives an empty string.
        Assert.Equal("", RalnoVelGetItem("a,b", ",", 5, ""))
    End Sub

    <Fact>
    Public Sub GetItemPosFindsOnlyWholeItems()
        ' "b" matches only the whole item at index 2, not "bb" at index 1.
        Assert.Equal(2, RalnovelGetItemPos("a;bb;b", "b", ";"))
        Assert.Equal(0, RalnovelGetItemPos("a;bb;b", "a", ";"))
        Assert.Equal(-1, RalnovelGetItemPos("a;bb;b", "c", ";"))
        ' An empty string has no items, so the result is -1.
        Assert.Equal(-1, RalnovelGetItemPos("", "a", ";"))
    End Sub

    <Fact>
    Public Sub WordListsTakeTheReadingAfterTheWordAndImportedWordsInTheirOwnForm()
        ' A list line may start with a number and ") "; the reading is still taken from the
        ' brackets after the word.
        IO.File.WriteAllLines("list.txt", {"1) 猫 (ねこ) :: cat"})
        WriteList("more.txt", "犬 (いぬ) :: dog")
        loadFile("list.txt")
        Assert.Equal("ねこ", DataH(0))
        ' The imported word is appended to list.txt in the list's own line form.
        loadFile("more.txt", False, True)
        Assert.Equal("犬 (いぬ) :: dog", IO.File.ReadAllLines("list.txt").Last())
        WordFile = "" : MaxData = -1
        loadFile("list.txt")
        ' Reloading shows that the imported line reads back as word 1 with its meaning.
        Assert.Equal("dog", DataE(1))
    End Sub

    <Fact>
    Public Sub ExampleLookupTakesTheMatchAskedForAndIgnoresCase()
        WriteEuc("examples", "A: 猫です。" & vbTab & "A cat.#ID=1", "A: 子猫です。" & vbTab & "A kitten.#ID=2", "A: Ｔシャツを着る。" & vbTab & "I wear a T-shirt.#ID=3")
        ' The 猫 line is the first match and 子猫's is the second; the result has "eg: " in front,
        ' with A: and the #ID removed.
        Assert.Equal("eg: 子猫です。" & vbTab & "A kitten.", GetExample("猫", 2))
        ' The line is found with its full-width capital Ｔ and returned as written, so case is
        ' folded only for matching.
        Assert.Equal("eg: Ｔシャツを着る。" & vbTab & "I wear a T-shirt.", GetExample("Ｔシャツ"))
    End Sub

    <Fact>
    Public Sub SettingsFileKeepsCommentsAndDropsAKeySetEmpty()
        IO.File.WriteAllLines("MouseFlash.ini", {"// Language=9", "language = 2", "nothreads=1"})
        ' The key matches despite its case and the spaces around "=", and the "//" line is
        ' skipped.
        Assert.Equal("2", RalnovelGetIniValue("MouseFlash.ini", "Language", "1"))
        Assert.Equal("7", RalnovelGetIniValue("MouseFlash.ini", "missing", "7"))
        ralnovelSetIniValue(IniType.IniUser, "MouseFlash.ini", "Language", "3")
        ralnovelSetIniValue(IniType.IniUser, "MouseFlash.ini", "nothreads", "")
        ralnovelSetIniValue(IniType.IniUser, "MouseFlash.ini", "QFormX", "5")
        ' The set key is rewritten as "Language=3", the emptied key's line is dropped, a new key
        ' goes at the end, and the comment stays.
        Assert.Equal({"// Language=9", "Language=3", "QFormX=5"}, IO.File.ReadAllLines("MouseFlash.ini"))
        Assert.Equal("1", RalnovelGetIniValue("MouseFlash.ini", "nothreads", "1"))
    End Sub

    <Fact>
    Public Sub CopySplitsKanjiRowsRowsWithoutReadingAndKeepsExampleRowsWhole()
        WriteEuc("edict", "ねこじゃらし /(n) foxtail/")
        Dim f As frmSearch = OpenSearch("ねこ")
        Click(f.BtnFullSearch)
        SelectRow(f, "猫 [ビョウ")
        Click(f.btnClipBoard)
        ' A kanjidic row puts both readings in the brackets, then the meaning, " ~ " and the
        ' entry's codes.
        Assert.Equal("猫 (ビョウ ねこ) :: cat ~ 472D U732b B94 G8 S11 L244", Clipboard.GetText())
        SelectRow(f, "** ねこじゃらし")
        Click(f.btnClipBoard)
        ' A row without a reading in brackets uses the word itself as its reading.
        Assert.Equal("ねこじゃらし (ねこじゃらし) :: foxtail", Clipboard.GetText())
        Click(f.BtnEgSearch)
        SelectRow(f, "#eg:")
        Click(f.btnClipBoard)
        ' An example row is copied whole, #eg: and #ID included.
        Assert.Equal("#eg: 猫が好きです。" & vbTab & "I like cats.#ID=1_2", Clipboard.GetText())
    End Sub

    <Fact>
    Public Sub ReadingLineStartAndMeaningTagRankRowsFirst()
        WriteEuc("edict", "子猫 [こねこ] /(n) kitten/", "ねこ車 [ねこぐるま] /(n) wheelbarrow/", "猫 [ねこ] /(n) cat/", "山犬 [やまいぬ] /(n) wild dog/", "犬 [いぬ] /(n) dog/")
        IO.File.Delete("kanjidic")
        Dim f As frmSearch = OpenSearch("ねこ")
        Click(f.BtnFullSearch)
        ' 子猫, whose reading does not start with ねこ, comes last.
        Assert.Equal("子猫 [こねこ] /(n) kitten/", Rows(f).Last())
        Assert.All(Rows(f).Take(2), Sub(r) Assert.StartsWith("** ", r))
        f.TxtSearchFor.Text = "dog"
        Click(f.BtnFullSearch)
        ' "dog" alone as a meaning ranks 犬; "wild dog" leaves 山犬 unmarked.
        Assert.Equal({"** 犬 [いぬ] /(n) dog/", "山犬 [やまいぬ] /(n) wild dog/"}, Rows(f))
    End Sub
End Class
