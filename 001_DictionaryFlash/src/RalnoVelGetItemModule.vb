''' <summary>
''' Splits delimited strings into items and finds, counts and extracts them. The simple
''' RalnoVelGetItem checks the index against the separator count from the two-argument
''' RalnovelCountItems before it splits. The bracket-aware overload walks the characters itself and
''' skips separators inside enabled quote, parenthesis or brace pairs. The two RalnovelCountItems
''' overloads differ: two arguments give the number of separators, and three give the number of
''' items. replaceone and ncoregetbetween are separate text helpers.
''' </summary>
Module RalnoVelGetItemModule
    Function RalnoVelGetItem(ByVal lin As String, ByVal ch As String, ByVal pos As Integer) As String
        If lin Is Nothing Then
            Return ""
        ElseIf lin.Length > 0 Then
            ' Do it the good way
            Dim split() As String
            Try
                ' The separator count is the highest valid index. For "a,b,c" with "," it is 2, so
                ' pos 1 returns "b" and pos 3 returns "". A negative pos passes this check, fails
                ' at split(pos), and is logged before "" is returned.
                If pos > (RalnovelCountItems(lin, ch)) Then Return ""
                split = lin.Split(CType(ch, Char))
                Return split(pos)
            Catch exx As Exception
                Logfile.RalnoVelLogfileMessage("RalnoVelGetItem Panic," & exx.Message, 9)
                Return ""
            End Try
        Else
            Return ""
        End If
    End Function
    Function RalnoVelGetItem(ByVal lin As String, ByVal ch As String, ByVal pos As Integer, ByVal brackets As String) As String
        Dim bracketstack As String = ""
        Dim itemcount As Integer
        Dim item As String = ""
        itemcount = 0
        Dim i As Integer
        Dim onechar As String
        For i = 1 To Len(lin)
            onechar = Mid(lin, i, 1)
            ' A separator splits only when no bracket is open, and a top-level separator is left
            ' out of the item; brackets and quotes stay in it. For "a,(b,c),d" with brackets "("
            ' and pos 1, the result is "(b,c)".
            If onechar = ch And bracketstack = "" Then
                If itemcount = pos Then Return item
                item = ""
                itemcount = itemcount + 1
            Else
                item &= onechar
            End If
            ' The stack is updated after the character is stored, so it only affects later
            ' characters. A quote toggles. A closer pops only when the top of the stack is its
            ' matching opener; otherwise an opener is pushed.
            If onechar = """" And InStr(brackets, """") > 0 Then
                If Right(bracketstack, 1) = """" And Not (bracketstack = "") Then
                    bracketstack = Left(bracketstack, Len(bracketstack) - 1)
                Else
                    bracketstack &= """"
                End If
            ElseIf (onechar = "(" Or onechar = ")") And InStr(brackets, "(") > 0 Then
                If Right(bracketstack, 1) = "(" And onechar = ")" And Not (bracketstack = "") Then
                    bracketstack = Left(bracketstack, Len(bracketstack) - 1)
                Else
                    bracketstack &= "("
                End If
            ElseIf (onechar = "{" Or onechar = "}") And InStr(brackets, "{") > 0 Then
                If Right(bracketstack, 1) = "{" And onechar = "}" And Not (bracketstack = "") Then
                    bracketstack = Left(bracketstack, Len(bracketstack) - 1)
                Else
                    bracketstack &= "{"
                End If
            End If
        Next
        If itemcount = pos Then Return item
        ' A pos of -1 matches no item, so it returns the count of top-level separators. The
        ' three-argument RalnovelCountItems adds one to make an item count, so an empty line
        ' counts as one item.
        If pos = -1 Then Return CStr(itemcount)
        Return ""
    End Function
    Function RalnovelGetItemPos(ByVal lin As String, ByVal findme As String, ByVal ch As String) As Integer
        If lin Is Nothing Then
            Return 0
        ElseIf lin.Length > 0 Then
            ' Do it the good way
            Dim tmp As Integer
            ' Wrapping both strings in ch means only whole items match, so "b" is not found inside
            ' "ab". For "a,b,c" and "b", the match starts at 3 and the prefix ",a," holds two
            ' separators, giving index 1. No match gives an empty prefix and -1.
            tmp = InStr(ch & lin & ch, ch & findme & ch)
            Return RalnovelCountItems(Left(ch & lin & ch, tmp), ch) - 1
        Else
            Return -1
        End If
    End Function
    Function RalnovelCountItems(ByVal lin As String, ByVal ch As String, ByVal brackets As String) As Integer
        Return CType(RalnoVelGetItem(lin, ch, -1, brackets), Double) + 1
    End Function
    Function RalnovelCountItems(ByVal lin As String, ByVal ch As String) As Integer
        If lin Is Nothing Then Return 0
        If lin.Length = 0 Then Return 0

        ' Do it the good way
        Dim i As Integer
        Dim c As Integer
        Try
            c = 0
            For i = 0 To (lin.Length - 1)
                Try
                    ' Only a one-character ch can match, so the total is the number of separators,
                    ' not items.
                    If lin.Chars(i) = ch Then
                        c = c + 1
                    End If
                Catch ex As Exception
                    MsgBox(ex.ToString)
                End Try
            Next
            Return c
        Catch ex As Exception
            Logfile.RalnoVelLogfileMessage("RalnoVelCountItems Panic," & ex.Message, 9)
        End Try

    End Function
    Function replaceone(ByVal ln As String, ByVal A As String, ByVal b As String) As String
        Dim a2 As String = ln
        Dim returnval As String
        Dim ons As Integer
        If InStr(a2, A) > 0 Then
            ons = InStr(a2, A)
            returnval = Left$(a2, ons - 1)
            returnval = returnval + b
            ' The tail length is the count of characters after the match. For "abcabc" with "bc",
            ' ons is 2 and the tail is 6 - (2 + 2 - 1) = 3. Only the first occurrence is used.
            returnval += rightstr(a2, Len(a2) - (ons + (Len(A) - 1)))
            a2 = returnval
        End If
        Return a2
    End Function

    ''' <summary>
    ''' The right marker is searched after the left one, and the result is "" when either is
    ''' absent. "[x]" with "[" and "]" gives "x".
    ''' </summary>
    Function ncoregetbetween(ByVal lin As String, ByVal lf As String, ByVal rt As String) As String
        ' When lf is absent, InStr gives 0 and en is still Len(lf) + 1, so the next check tests lf
        ' again. Searching for rt from en lets both markers be the same text, as in "|x|".
        Dim en As Integer = InStr(lin, lf) + Len(lf)
        Dim st As Integer = InStr(en, lin, rt)
        If InStr(lin, lf) = 0 Or st = 0 Then Return ""
        Return Mid$(lin, en, st - en)
    End Function

End Module
