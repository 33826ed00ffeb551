''' <summary>
''' Each test starts from a fresh module state in a folder of its own that holds a word list, and
''' ends with every window closed.
''' </summary>
Public MustInherit Class Fixture
    Implements IDisposable

    Protected ReadOnly Folder As String = NewFolder()
    Protected Shared ReadOnly Words As String() = {"猫 (ねこ) :: cat", "犬 (いぬ) :: dog", "水 (みず) :: water", "本 (ほん) :: book", "車 (くるま) :: car", "空 (そら) :: sky"}

    Public Sub New()
        wordfile = "" : MaxData = -1 : mylanguage = 1 : nothreads = 1 : threadans = -1
        Score = 0 : questions = 0 : answers = "" : qformx = -1 : qformy = -1
        For Each a As String() In {DataK, DataH, DataE, DataScore, DataEg}
            Array.Clear(a, 0, a.Length)
        Next
        Array.Clear(DataEgCount, 0, DataEgCount.Length)
        WriteList("list.txt", Words)
    End Sub

    ''' <summary>The answer buttons the question shows.</summary>
    Protected Function Choices(ByVal q As Question) As Control()
        Return CType(Field(q, "butt"), Control()).Skip(1).Take(Field(q, "questionbuttons")).ToArray()
    End Function

    ''' <summary>Clicks a button that holds the answer.</summary>
    Protected Sub Answer(ByVal q As Question)
        Click(Choices(q).First(Function(b) b.Text = Field(q, "answer")))
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        EndTest()
    End Sub
End Class
