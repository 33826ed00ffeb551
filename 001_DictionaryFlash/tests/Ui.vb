Imports System.Reflection

' The programs keep their state in modules and read files from the current folder, so tests run one
' at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Test helpers: a folder of its own for each test, the files the programs read, clicks through a
''' control's own Click event, and a timer that answers message boxes and drives modal windows.
''' </summary>
Friend Module Ui
    Public Boxes As New List(Of String)
    Public BoxAnswer As String = "OK"
    Const Hidden As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance

    Function NewFolder() As String
        Dim folder As String = IO.Path.Combine(IO.Path.GetTempPath(), IO.Path.GetRandomFileName())
        IO.Directory.CreateDirectory(folder)
        IO.Directory.SetCurrentDirectory(folder)
        Environment.SetEnvironmentVariable("userprofile", folder)
        Environment.SetEnvironmentVariable("temp", folder)
        Boxes.Clear()
        BoxAnswer = "OK"
        Return folder
    End Function

    Sub WriteEuc(ByVal name As String, ByVal ParamArray lines() As String)
        IO.File.WriteAllLines(name, lines, Text.Encoding.GetEncoding("EUC-JP"))
    End Sub

    Sub WriteList(ByVal name As String, ByVal ParamArray lines() As String)
        IO.File.WriteAllLines(name, lines, Text.Encoding.Unicode)
    End Sub

    Function ReadList(ByVal name As String) As String()
        Return IO.File.ReadAllLines(name, Text.Encoding.Unicode)
    End Function

    ''' <summary>
    ''' Raises the control's Click event, as a click of the mouse does, or another event that raiser
    ''' names, such as OnDoubleClick.
    ''' </summary>
    Sub Click(ByVal c As Control, Optional ByVal raiser As String = "OnClick")
        GetType(Control).GetMethod(raiser, Hidden).Invoke(c, {EventArgs.Empty})
    End Sub

    Function Field(ByVal o As Object, ByVal name As String) As Object
        Return o.GetType().GetField(name, Hidden).GetValue(o)
    End Function

    Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible)
    End Function

    ''' <summary>Answers each open message box with BoxAnswer and keeps its text in Boxes.</summary>
    Sub AnswerBoxes()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            Dim text As FieldInfo = f.GetType().GetField("msgbox_text", Hidden)
            If text IsNot Nothing AndAlso f.Visible Then
                Boxes.Add(text.GetValue(f))
                For Each b As Button In f.Controls.OfType(Of Button)().ToList()
                    If b.Text = BoxAnswer Then b.PerformClick()
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Calls step every 100 ms, inside modal windows too, after answering message boxes, until it
    ''' returns True.
    ''' </summary>
    Sub OnTick(ByVal [step] As Func(Of Boolean))
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               Try
                                   AnswerBoxes()
                                   If [step]() Then t.Dispose()
                               Catch ex As Exception
                                   TickError = ex
                                   t.Dispose()
                               End Try
                           End Sub
        Ticks.Add(t)
        t.Start()
    End Sub

    Public Ticks As New List(Of Timer)
    Public TickError As Exception

    ''' <summary>
    ''' Closes every window, stops the timers that OnTick started and throws what a step threw.
    ''' </summary>
    Sub EndTest()
        For Each f As Form In Application.OpenForms.Cast(Of Form)().ToList()
            f.Dispose()
        Next
        Ticks.ForEach(Sub(t) t.Dispose())
        Ticks.Clear()
        Dim ex As Exception = TickError
        TickError = Nothing
        If ex IsNot Nothing Then Throw ex
    End Sub

    ''' <summary>Runs the message loop until done holds or the seconds pass, and returns done.</summary>
    Function Pump(ByVal done As Func(Of Boolean), Optional ByVal seconds As Double = 20) As Boolean
        Dim deadline As Date = Now.AddSeconds(seconds)
        Do Until done() OrElse Now > deadline
            AnswerBoxes()
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
        Return done()
    End Function
End Module
