''' <summary>
''' Each test starts from a fresh module state in a folder of its own that holds small dictionary
''' files in the programs' EUC-JP formats, and ends with every window closed.
''' </summary>
Public MustInherit Class Fixture
    Implements IDisposable

    Protected ReadOnly Folder As String = NewFolder()

    Public Sub New()
        WordFile = "" : MaxData = -1 : mylanguage = 1 : nothreads = 1 : threadans = -1
        For Each a As String() In {DataK, DataH, DataE, DataScore, DataEg}
            Array.Clear(a, 0, a.Length)
        Next
        Array.Clear(DataEgCount, 0, DataEgCount.Length)
        WriteEuc("edict_sub", "猫 [ねこ] /(n) (1) cat/(2) shamisen/(P)/")
        WriteEuc("edict", "猫 [ねこ] /(n) (1) cat/(2) shamisen/(P)/", "子猫 [こねこ] /(n) kitten/", "ねこ車 [ねこぐるま] /(n) wheelbarrow/",
                 "犬 [いぬ] /(n) dog/(P)/", "山犬 [やまいぬ] /(n) wild dog/")
        WriteEuc("kanjidic", "猫 472D U732b B94 G8 S11 L244 ビョウ ねこ {cat}", "犬 3824 U72ac B94 G1 S4 L240 ケン いぬ {dog}")
        WriteEuc("examples", "A: 猫が好きです。" & vbTab & "I like cats.#ID=1_2", "B: 猫(ねこ) が 好き です",
                 "A: 犬と歩く。" & vbTab & "I walk with the dog.#ID=3_4", "B: 犬(いぬ) と 歩く")
    End Sub

    ''' <summary>Opens the Search window, as Sub main does, with text in the search box.</summary>
    Protected Function OpenSearch(ByVal text As String) As frmSearch
        Dim f As New frmSearch
        f.Show()
        f.TxtSearchFor.Text = text
        Return f
    End Function

    Protected Function Rows(ByVal f As frmSearch) As String()
        Return f.LstResults.Items.Cast(Of Object)().Select(Function(o) o.ToString()).ToArray()
    End Function

    ''' <summary>Selects the row that starts with text, which fills the detail panel.</summary>
    Protected Sub SelectRow(ByVal f As frmSearch, ByVal text As String)
        f.LstResults.SelectedIndex = Array.FindIndex(Rows(f), Function(r) r.StartsWith(text))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Pump(Function() threadans = -1, 5)
        EndTest()
    End Sub
End Class
