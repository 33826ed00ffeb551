' Keeps one shared logger, Logfile, which the other modules here report through; it logs its own
' start at importance 7 when it is created. Each message is stamped with the current time. It is
' appended to a log named after the running assembly in the temp folder when its importance
' reaches RalnoVelLogfileLevel, which defaults to 5. Importance 10 also shows a message box unless
' RalnoVelLogfileSilentFail is set.
Imports System.IO

Module RalnoVelLogfile
    Public Logfile As New RalnoVelLogfileClass

    Public Class RalnoVelLogfileClass
        Public RalnoVelLogfileLevel As Integer = 5
        Public RalnoVelLogfileLasterror As String
        Public RalnoVelLogfileSilentFail As Boolean = False
        Public RalnoVelLogfileErrorOccured As Boolean = False
        Public Sub New()
            Try
                RalnoVelLogfileMessage("*** Application starterd ***", 7)
            Catch ex As Exception
                domessagebox("Logfile Error:" & ex.Message)
            End Try
        End Sub

        Sub RalnoVelLogfileMessage(ByVal Line As String, ByVal Importance As Integer)
            Try
                Dim logfilename As String = System.Reflection.Assembly.GetExecutingAssembly().GetName().Name
                RalnoVelLogfileLasterror = Format(Now, "dd-MM-yy HH:mm:ss..,") & Line
                If Importance = 10 And RalnoVelLogfileSilentFail = False Then
                    MsgBox(Format(Now, "dd-MM-yy HH:mm:ss..,") & Line)
                End If
                If RalnoVelLogfileLevel <= Importance Then
                    ' The writer is opened and closed for each message, so every line reaches the
                    ' file before the call returns.
                    Dim swLogfile As New StreamWriter(Environ("temp") & "\" & logfilename & ".log", True)
                    swLogfile.WriteLine(Format(Now, "dd-MM-yy HH:mm:ss..,") & Line)
                    swLogfile.Close()
                    swLogfile = Nothing
                End If
                ' Importance 9 and 10 set this flag, and RalnoVelLogfileLasterror records every
                ' message, even those below the level.
                If Importance > 8 Then RalnoVelLogfileErrorOccured = True
            Catch ex As Exception
                domessagebox("Logfile Error:" & ex.Message)
            End Try
        End Sub
    End Class

End Module
