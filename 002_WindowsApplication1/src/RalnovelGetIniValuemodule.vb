' Reads and writes plain key=value settings files, and also key=value;key=value strings. A lookup
' by bare file name searches the user profile folder, then the Windows folder from SYSTEMROOT
' (falling back to c:\windows), then the current directory. In each folder DoGetIniValue scans the
' file and returns the marker "null" when the file or key is missing. A write goes to one chosen
' folder and replaces the file through a .tmp copy. The string helpers split on ';' between pairs
' and on '=' within a pair through RalnoVelGetItemModule.
Imports System.Math
Imports System.IO
Module RalnovelGetIniValuemodule

    ''' <summary>
    ''' Picks the folder ralnovelSetIniValue writes to; iniDatabase matches none of its cases, which
    ''' leaves the target path empty.
    ''' </summary>
    Public Enum IniType
        IniUser
        IniComputer
        IniGlobal
        iniSpecificFile
        iniDatabase
    End Enum


    ''' <summary>
    ''' Sets, adds or removes (when newval is empty) one key. Key matching ignores case and
    ''' surrounding spaces and looks only at the text before the first '='; lines starting with '//'
    ''' are kept as they are. Failures are logged at level 10 and end the call without raising.
    ''' </summary>
    Public Sub ralnovelSetIniValue(ByVal itype As IniType, ByVal filen As String, ByVal keystr As String, ByVal newval As String)

        Dim filen2 As String
        Dim lines() As String
        Dim line As String
        Dim tmpfile As StreamReader
        Dim newfile As StreamWriter

        filen2 = ""

        Select Case itype
            Case IniType.IniUser
                ' Appending '\' and collapsing '\\' joins a folder whether or not it already ends
                ' in '\': 'C:\' stays 'C:\', and 'C:\Users\x' becomes 'C:\Users\x\'.
                filen2 = Replace(Environ("userprofile") & "\", "\\", "\") & filen
            Case IniType.IniComputer
                Dim systemroot As String
                systemroot = ""
                Try
                    systemroot = Environ("systemroot")
                Catch ex As Exception
                    RalnoVelLogfile.Logfile.RalnoVelLogfileMessage("IniValue could not get enviroment variable," & ex.Message, 10)
                End Try
                If systemroot = "" Then
                    systemroot = "c:\windows"
                End If
                filen2 = Replace(systemroot & "\", "\\", "\") & filen
            Case IniType.IniGlobal
                filen2 = Replace(CurDir() & "\", "\\", "\") & filen
            Case IniType.iniSpecificFile
                filen2 = filen
        End Select

        If File.Exists(filen2) Then

            Dim existingkey As Boolean

            existingkey = False

            Try
                tmpfile = New StreamReader(filen2)
            Catch ex As Exception
                RalnoVelLogfile.Logfile.RalnoVelLogfileMessage("IniValue Could not open ini file -" & filen & "," & ex.Message, 10)
                Exit Sub
            End Try

            Try
                ' The new content is built in a .tmp file beside the original, so the original is
                ' untouched until the copy is complete.
                newfile = New StreamWriter(filen2 & ".tmp", False)

            Catch ex As Exception
                RalnoVelLogfile.Logfile.RalnoVelLogfileMessage("IniValue Could not open ini file for writing -" & filen & "," & ex.Message, 10)
                tmpfile.Close()
                Exit Sub
            End Try

            Try
                While tmpfile.Peek >= 0
                    line = tmpfile.ReadLine()
                    lines = line.Split("=")
                    If Left(lines(0), 2) <> "//" Then
                        ' Every matching line is replaced, so duplicates each become one new line;
                        ' with an empty newval they are all dropped, which deletes the key.
                        If Trim(LCase(lines(0))) = Trim(LCase(keystr)) Then
                            If newval <> "" Then
                                newfile.WriteLine(keystr & "=" & newval)
                            End If
                            existingkey = True
                        Else
                            newfile.WriteLine(line)
                        End If
                    Else
                        newfile.WriteLine(line)

                    End If

                End While

            Catch ex As Exception
                RalnoVelLogfile.Logfile.RalnoVelLogfileMessage("IniValue Could not process ini file -" & filen & "," & ex.Message, 10)
                tmpfile.Close()
                tmpfile = Nothing
                newfile.Close()
                newfile = Nothing

                Exit Sub
            End Try


            ' A key that was not found is appended at the end, even when newval is empty, which
            ' gives a line 'key='.
            If existingkey = False Then
                newfile.WriteLine(keystr & "=" & newval)
            End If

            ' Both streams are closed before the delete and rename, because Windows will not
            ' delete or move a file that is still open.
            tmpfile.Close()
            tmpfile = Nothing
            newfile.Close()
            newfile = Nothing

            Try
                Kill(filen2)
                File.Move(filen2 & ".tmp", filen2)
            Catch ex As Exception
                RalnoVelLogfile.Logfile.RalnoVelLogfileMessage("IniValue Could not overwrite ini file -" & filen & "," & ex.Message, 10)
            End Try
        Else
            ' When there is no file yet, a new one is created that holds only this key.
            Try
                newfile = New StreamWriter(filen2, False)
            Catch ex As Exception
                RalnoVelLogfile.Logfile.RalnoVelLogfileMessage("IniValue Could not open ini file for writing -" & filen & "," & ex.Message, 10)
                Exit Sub
            End Try
            newfile.WriteLine(keystr & "=" & newval)
            newfile.Close()
        End If
        newfile = Nothing
    End Sub


    ''' <summary>
    ''' Returns the value of keystr, or def when no searched file holds it. A name containing '\' is
    ''' read as a path; otherwise the three folders are tried in order and the first file holding
    ''' the key wins, so a user-profile value overrides one in the Windows folder. An empty filen
    ''' returns Nothing rather than def, and a stored value spelled 'null' counts as missing.
    ''' </summary>
    Public Function RalnoVelGetIniValue(ByVal filen As String, ByVal keystr As String, ByVal def As String, Optional ByVal checkdb As Boolean = False) As String

        Dim filen2 As String

        Dim pval As String
        Dim systemroot As String

        If filen = "" Then
            Exit Function
        End If

        If InStr(filen, "\") > 0 Then
            pval = DoGetIniValue(filen, keystr)
            If pval = "null" Then
                pval = def
            End If
        Else
            systemroot = ""

            Try
                systemroot = Environ("systemroot")
            Catch ex As Exception
                RalnoVelLogfile.Logfile.RalnoVelLogfileMessage("IniValue could not get enviroment variable," & ex.Message, 9)
            End Try

            If systemroot = "" Then
                systemroot = "c:\windows"
            End If
            pval = "null"

            ' The user profile is skipped when USERPROFILE is empty, which leaves pval at 'null'
            ' so the search moves on to the next folder.
            If Environ("userprofile") <> "" Then
                filen2 = Replace(Environ("userprofile") & "\", "\\", "\") & filen
                pval = DoGetIniValue(filen2, keystr)
            End If

            If pval = "null" Then
                filen2 = Replace(systemroot & "\", "\\", "\") & filen
                pval = DoGetIniValue(filen2, keystr)
            End If

            If pval = "null" Then
                filen2 = Replace(CurDir() & "\", "\\", "\") & filen
                pval = DoGetIniValue(filen2, keystr)
            End If

            If pval = "null" Then
                pval = def
            End If
        End If
        RalnoVelGetIniValue = pval
    End Function

    ''' <summary>
    ''' Returns the trimmed value of the last line whose key matches, or 'null' when the file is
    ''' missing, unreadable or lacks the key. Errors are logged at level 9.
    ''' </summary>
    Private Function DoGetIniValue(ByVal filen As String, ByVal Keystr As String) As String

        Dim tmpfile As StreamReader
        Dim pval As String
        Dim line As String
        Dim lines() As String


        pval = "null"

        Try
            ' Dir$ returns an empty string when nothing matches the name, and that is taken to
            ' mean there is no file.
            If Dir$(filen) = "" Then
                Return pval
            End If
        Catch ex As Exception
            RalnoVelLogfile.Logfile.RalnoVelLogfileMessage("IniValue Could confirm existance of file -" & filen & "," & ex.Message, 9)
            Return pval
        End Try
        Try
            tmpfile = New StreamReader(filen)
        Catch ex As Exception
            RalnoVelLogfile.Logfile.RalnoVelLogfileMessage("IniValue Could not open ini file -" & filen & "," & ex.Message, 9)
            Return pval
        End Try

        Try
            While tmpfile.Peek >= 0
                line = tmpfile.ReadLine()
                lines = line.Split("=")
                If Left(lines(0), 2) <> "//" Then
                    ' Later matches overwrite earlier ones, so the last line for a key wins.
                    ' Because Split cuts at every '=', 'a=x=y' yields 'x'. A matching line with no
                    ' '=' raises, which ends the scan with whatever was found before it.
                    If Trim(LCase(lines(0))) = Trim(LCase(Keystr)) Then
                        pval = Trim(lines(1))
                    End If
                End If
            End While

        Catch ex As Exception
            RalnoVelLogfile.Logfile.RalnoVelLogfileMessage("IniValue Could not process ini file -" & filen & "," & ex.Message, 9)
        Finally
            ' Finally closes the reader on both the normal path and the error path.
            tmpfile.Close()
        End Try


        DoGetIniValue = pval

    End Function

    ''' <summary>
    ''' Uses the same search order as RalnoVelGetIniValue, but the first existing file wins whether or
    ''' not it holds the key. Returns "" when no file exists.
    ''' </summary>
    Public Function FindSettingFile(ByVal filen As String) As String
        Dim filen2 As String
        Dim systemroot As String

        systemroot = ""
        Try
            systemroot = Environ("systemroot")
        Catch ex As Exception
            RalnoVelLogfile.Logfile.RalnoVelLogfileMessage("IniValue could not get enviroment variable," & ex.Message, 9)
        End Try

        If systemroot = "" Then
            systemroot = "c:\windows"
        End If

        filen2 = ""
        If Environ("userprofile") <> "" Then
            filen2 = Replace(Environ("userprofile") & "\", "\\", "\") & filen
            If Dir$(filen2) <> "" Then
                Return filen2
            End If
        End If

        filen2 = Replace(systemroot & "\", "\\", "\") & filen

        If Dir$(filen2) <> "" Then
            Return filen2
        End If


        filen2 = Replace(CurDir() & "\", "\\", "\") & filen

        If Dir$(filen2) <> "" Then
            Return filen2
        End If

        Return ""
    End Function

    ''' <summary>
    ''' Reads var from a 'key=value;key=value' string, ignoring the case of the key, and returns
    ''' defaultval when no item starts with 'var='. Prefixing ';' makes the test match only at the
    ''' start of an item, so var 'b' is not found inside 'ab=1'.
    ''' </summary>
    Public Function getinistring(ByVal lin2 As String, ByVal var As String, Optional ByVal defaultval As String = "") As String
        Dim lin As String
        Dim po As Integer

        lin = lin2
        If InStr(";" & LCase(lin), ";" & LCase(var) & "=") = 0 Then
            Return defaultval
        End If

        ' With "=" turned into ";", "a=1;b=2" becomes "a;1;b;2", so each value is the item right
        ' after its key. The key's item number is the count of separators before ";b=" in
        ' ";a=1;b=2", so a value that reads like the key is never taken for it.
        lin = Replace(lin, "=", ";")

        po = RalnoVelGetItemModule.RalnovelCountItems(Left(";" & lin, InStr(";" & LCase(lin2), ";" & LCase(var) & "=")), ";") - 1
        Return RalnoVelGetItemModule.RalnoVelGetItem(lin, ";", po + 1)
    End Function
    ''' <summary>
    ''' Returns lin2 with var set to newval. An absent key is appended as ';var=newval', so an empty
    ''' string becomes ';var=newval'. Otherwise the string is rebuilt item by item and rejoined with
    ''' ';'. Each item whose key matches, ignoring case, gets the new value and keeps the original
    ''' spelling of its key.
    ''' </summary>
    Public Function setinistring(ByVal lin2 As String, ByVal var As String, ByVal newval As String) As String
        Dim lin As String
        Dim pcount As Integer
        Dim i As Integer
        Dim part As String
        Dim partkey As String
        Dim newlin As String

        lin = lin2

        newlin = ""
        If InStr(";" & LCase(lin), ";" & LCase(var) & "=") = 0 Then
            newlin = lin & ";" & var & "=" & newval
        Else


            pcount = RalnoVelGetItemModule.RalnovelCountItems(lin, ";")

            For i = 0 To pcount
                part = getinistrings(lin, i)
                partkey = RalnoVelGetItemModule.RalnoVelGetItem(part, "=", 0)
                If LCase(partkey) = LCase(var) Then
                    part = partkey & "=" & newval
                End If

                If i < pcount Then
                    part = part & ";"
                End If

                newlin = newlin & part
            Next
        End If

        Return newlin

    End Function

    ''' <summary>
    ''' Returns the key of item po, which is the text before its '='.
    ''' </summary>
    Public Function getinistringvar(ByVal lin2 As String, ByVal po As Integer) As String
        Return RalnoVelGetItemModule.RalnoVelGetItem(getinistrings(lin2, po), "=", 0)
    End Function

    ''' <summary>
    ''' Returns the value of item po, which is the text after its '='.
    ''' </summary>
    Public Function getinistringval(ByVal lin2 As String, ByVal po As Integer) As String
        Return RalnoVelGetItemModule.RalnoVelGetItem(getinistrings(lin2, po), "=", 1)
    End Function

    ''' <summary>
    ''' Returns item po of the ';'-separated list; the two functions above and setinistring all rely
    ''' on it.
    ''' </summary>
    Public Function getinistrings(ByVal lin2 As String, ByVal po As Integer) As String
        Return RalnoVelGetItemModule.RalnoVelGetItem(lin2, ";", po)
    End Function

    ''' <summary>
    ''' Returns the count that RalnovelCountItems gives for ';'; setinistring loops from 0 up to
    ''' this same count.
    ''' </summary>
    Public Function countinistrings(ByVal lin As String) As Integer
        Return RalnoVelGetItemModule.RalnovelCountItems(lin, ";")
    End Function

End Module
