' Reads and writes key=value settings files, and edits one-line pair strings separated by ";". A
' write goes to a path chosen by IniType. It copies the file to a ".tmp" file with the key
' replaced, deletes the original and moves the copy into place. A read either uses a given full
' path or tries the user profile, the Windows folder and the current folder in turn. DoGetIniValue
' returns "null" to mean the key is not in that file, so the search moves on. Failures go to the
' shared Logfile at importance 10 on writes, which also raises a message box, and at 9 on reads.
Imports System.IO

Module RalnovelGetIniValuemodule

    Public Enum IniType
        IniUser
        IniComputer
        IniGlobal
        iniSpecificFile
        iniDatabase
    End Enum

    Public Sub ralnovelSetIniValue(ByVal itype As IniType, ByVal filen As String, ByVal keystr As String, ByVal newval As String)
        Dim SetpathString As String = ""
        Select Case itype
            Case IniType.IniUser
                ' Replacing "\\" collapses the doubled slash when the profile path already ends in
                ' "\".
                SetpathString = Replace(Environ("userprofile") & "\", "\\", "\") & filen
            Case IniType.IniComputer
                Dim enviroment As String
                enviroment = ""
                Try
                    enviroment = Environ("systemroot")
                Catch ex As Exception
                    Logfile.RalnoVelLogfileMessage("IniValue could not get enviroment variable," & ex.Message, 10)
                End Try
                If enviroment = "" Then
                    enviroment = "c:\windows"
                End If
                SetpathString = Replace(enviroment & "\", "\\", "\") & filen
            Case IniType.IniGlobal
                SetpathString = Replace(CurDir() & "\", "\\", "\") & filen
            Case IniType.iniSpecificFile
                SetpathString = filen
        End Select
        Dim sw As StreamWriter
        If File.Exists(SetpathString) Then
            Dim foundvar As Boolean = False
            Dim ln As String
            Dim lines() As String
            Dim sr As StreamReader
            Try
                sr = New StreamReader(SetpathString)
            Catch ex As Exception
                Logfile.RalnoVelLogfileMessage("IniValue Could not open ini file -" & filen & "," & ex.Message, 10)
                Exit Sub
            End Try
            Try
                sw = New StreamWriter(SetpathString & ".tmp", False)
            Catch ex As Exception
                Logfile.RalnoVelLogfileMessage("IniValue Could not open ini file for writing -" & filen & "," & ex.Message, 10)
                sr.Close()
                Exit Sub
            End Try
            Try
                Do While sr.Peek() >= 0
                    ln = sr.ReadLine
                    lines = ln.Split("="c)
                    ' Only lines whose text begins with "//" count as comments and are copied
                    ' unchanged. The key is the text before the first "=", trimmed and compared
                    ' without regard to case.
                    If Left(lines(0), 2) <> "//" Then
                        If Trim(LCase$(lines(0))) = Trim(LCase$(keystr)) Then
                            ' An empty newval drops every matching line, which deletes the key. A
                            ' non-empty one rewrites each match as keystr=newval, using the
                            ' caller's spelling of the key.
                            If newval <> "" Then
                                sw.WriteLine(keystr & "=" & newval)
                            End If
                            foundvar = True
                        Else
                            sw.WriteLine(ln)
                        End If
                    Else
                        sw.WriteLine(ln)
                    End If
                Loop
            Catch ex As Exception
                Logfile.RalnoVelLogfileMessage("IniValue Could not process ini file -" & filen & "," & ex.Message, 10)
                sr.Close()
                sr = Nothing
                sw.Close()
                sw = Nothing
                Exit Sub
            End Try
            If foundvar = False Then
                ' A key that was not found is appended even when newval is empty, which leaves a
                ' line such as "key=".
                sw.WriteLine(keystr & "=" & newval)
            End If
            ' Both streams must be closed before the original can be deleted and the temporary
            ' copy renamed over it.
            sr.Close()
            sr = Nothing
            sw.Close()
            sw = Nothing
            Try
                Kill(SetpathString)
                File.Move(SetpathString & ".tmp", SetpathString)
            Catch ex As Exception
                Logfile.RalnoVelLogfileMessage("IniValue Could not overwrite ini file -" & filen & "," & ex.Message, 10)
            End Try

        Else
            Try
                ' When no file exists, a new one is created that holds only this key.
                sw = New StreamWriter(SetpathString, False)
            Catch ex As Exception
                Logfile.RalnoVelLogfileMessage("IniValue Could not open ini file for writing -" & filen & "," & ex.Message, 10)
                Exit Sub
            End Try
            sw.WriteLine(keystr & "=" & newval)

            sw.Close()

        End If
        sw = Nothing
    End Sub

    Public Function RalnoVelGetIniValue(ByVal filen As String, ByVal keystr As String, ByVal def As String, Optional ByVal checkdb As Boolean = False) As String
        Dim pathString As String
        Dim Val As String
        ' An empty file name leaves Val unassigned, so the function returns Nothing rather than
        ' def.
        If filen = "" Then

        ElseIf InStr(filen, "\") > 0 Then
            ' User has specified a full path

            Val = DoGetIniValue(filen, keystr)
            If Val = "null" Then Val = def
        Else
            ' path of current program is used, or where
            ' the user profile is an option
            ' or also the system path
            ' 1) First try personal
            Dim enviroment As String
            enviroment = ""
            Try
                enviroment = Environ("systemroot")
            Catch ex As Exception
                Logfile.RalnoVelLogfileMessage("IniValue could not get enviroment variable," & ex.Message, 9)
            End Try
            If enviroment = "" Then
                enviroment = "c:\windows"
            End If
            ' The search stops at the first file that holds the key. A stored value that is
            ' literally "null" reads as missing, so the search moves on and can end at def.
            Val = "null"
            If Environ("userprofile") <> "" Then
                pathString = Replace(Environ("userprofile") & "\", "\\", "\") & filen

                Val = DoGetIniValue(pathString, keystr)
            End If
            If Val = "null" Then
                ' 2) Try windows 
                pathString = Replace(enviroment & "\", "\\", "\") & filen
                Val = DoGetIniValue(pathString, keystr)
            End If

            If Val = "null" Then
                'Try program folder 
                pathString = Replace(CurDir() & "\", "\\", "\") & filen

                Val = DoGetIniValue(pathString, keystr)
            End If

            If Val = "null" Then Val = def
        End If
        Return Val
    End Function
    Private Function DoGetIniValue(ByVal filen As String, ByVal Keystr As String) As String
        Dim Val As String = "null"
        Dim ln As String
        Dim lines() As String

        Dim sr As StreamReader
        Try
            ' Dir returns "" for a path that does not exist, so a missing file reports "null"
            ' without opening anything.
            If Dir(filen) = "" Then Return "null"
        Catch ex As Exception
            Logfile.RalnoVelLogfileMessage("IniValue Could confirm existance of file -" & filen & "," & ex.Message, 9)
            Return "null"
        End Try
        Try
            sr = New StreamReader(filen)
        Catch ex As Exception
            Logfile.RalnoVelLogfileMessage("IniValue Could not open ini file -" & filen & "," & ex.Message, 9)
        End Try
        Try
            ' If the reader could not be opened, sr is Nothing and Peek throws here. The handler
            ' logs it, and the Finally block skips the close.
            Do While sr.Peek() >= 0
                ln = sr.ReadLine
                ' Reading continues after a match, so the last matching line wins. The value is
                ' only the text between the first and second "=", so "url=a=b" yields "a". A
                ' matching line with no "=" throws, which ends the scan with the value found so
                ' far.
                lines = ln.Split("="c)
                If Left(lines(0), 2) <> "//" Then
                    If Trim(LCase$(lines(0))) = Trim(LCase$(Keystr)) Then
                        Val = Trim(lines(1))
                    End If
                End If
            Loop
        Catch ex As Exception
            Logfile.RalnoVelLogfileMessage("IniValue Could not process ini file -" & filen & "," & ex.Message, 9)
        Finally
            If sr IsNot Nothing Then sr.Close()
        End Try
        Return Val
    End Function

    ''' <summary>
    ''' Uses the same search order as RalnoVelGetIniValue, but returns the first file that exists,
    ''' whether or not it holds the key. Returns "" when no file is found.
    ''' </summary>
    Public Function FindSettingFile(ByVal filen As String) As String
        Dim pathString As String
        Dim enviroment As String
        Try
            enviroment = Environ("systemroot")
        Catch ex As Exception
            Logfile.RalnoVelLogfileMessage("IniValue could not get enviroment variable," & ex.Message, 9)
        End Try
        ' If Environ threw, enviroment is still Nothing, which VB compares as equal to "", so the
        ' fallback to c:\windows still applies.
        If enviroment = "" Then
            enviroment = "c:\windows"
        End If
        If Environ("userprofile") <> "" Then
            pathString = Replace(Environ("userprofile") & "\", "\\", "\") & filen
            If Dir(pathString) <> "" Then
                Return pathString
            End If
        End If
        ' 2) Try windows 
        pathString = Replace(enviroment & "\", "\\", "\") & filen
        If Dir(pathString) <> "" Then
            Return pathString
        End If
        'Try program folder 
        pathString = Replace(CurDir() & "\", "\\", "\") & filen
        If Dir(pathString) <> "" Then
            Return pathString
        End If
        Return ""
    End Function

    ''' <summary>
    ''' Works on one-line pair lists such as "Name=Bob;Age=3". For var "age", the separators before
    ''' ";age=" in ";name=bob;age=3", two ";" and one "=", put the key at item 2 of "name;bob;age;3".
    ''' Item 3 then gives "3" with its case kept, even where an earlier value reads "age".
    ''' </summary>
    Function getinistring(ByVal lin2 As String, ByVal var As String, Optional ByVal defaultval As String = "") As String
        Dim lin As String = lin2
        ' The leading ";" makes the key match only at the start of the string or right after a
        ' separator, so var "ge" is not found in "age=3".
        If InStr(";" & LCase$(lin), ";" & LCase$(var) & "=") = 0 Then
            Return defaultval
        Else
            ' Turning each "=" into ";" gives a flat list of key, value, key, value. The
            ' replacement keeps the length the same, so the position found in lin2 still lines up
            ' with lin.
            lin = Replace(lin, "=", ";")
            Dim pos As Integer = RalnovelCountItems(Left(";" & lin, InStr(";" & LCase$(lin2), ";" & LCase$(var) & "=")), ";") - 1
            Return RalnoVelGetItem(lin, ";", pos + 1)
        End If

    End Function
    Function setinistring(ByVal lin2 As String, ByVal var As String, ByVal newval As String) As String
        Dim lin As String = lin2
        Dim value As String
        Dim returnval As String = ""
        Dim linep As String
        ' A missing key is appended after a ";", so an empty input gives ";var=newval", which
        ' getinistring still reads.
        If InStr(";" & LCase$(lin), ";" & LCase$(var) & "=") = 0 Then
            returnval = lin & ";" & var & "=" & newval
            Return returnval
        Else
            ' The separator count is the last pair index, so the loop visits every pair. For
            ' "a=1;B=2" with var "b" and newval "5", it covers indexes 0 and 1 and returns
            ' "a=1;B=5", keeping the existing spelling of the key.
            Dim largestlen As Integer = RalnovelCountItems(lin, ";")
            Dim itemIndex As Integer
            For itemIndex = 0 To largestlen
                linep = getinistrings(lin, itemIndex)
                value = RalnoVelGetItem(linep, "=", 0)
                If LCase$(value) = LCase$(var) Then
                    ' Every pair whose key matches is rewritten, and anything after a second "="
                    ' in the old pair is dropped.
                    linep = value & "=" & newval
                End If
                If itemIndex < largestlen Then linep = linep & ";"
                returnval = returnval & linep
            Next
            Return returnval
        End If
    End Function
    Function getinistringvar(ByVal lin2 As String, ByVal po As Integer) As String
        Return RalnoVelGetItem(getinistrings(lin2, po), "=", 0)
    End Function
    Function getinistringval(ByVal lin2 As String, ByVal po As Integer) As String
        Return RalnoVelGetItem(getinistrings(lin2, po), "=", 1)
    End Function
    Function getinistrings(ByVal lin2 As String, ByVal po As Integer) As String
        Return RalnoVelGetItem(lin2, ";", po)
    End Function
    ''' <summary>
    ''' Returns the number of ";" separators, which is the highest pair index for getinistrings and
    ''' not the number of pairs. For "a=1;b=2" it gives 1.
    ''' </summary>
    Function countinistrings(ByVal lin As String) As Integer
        Return RalnovelCountItems(lin, ";")
    End Function

End Module
