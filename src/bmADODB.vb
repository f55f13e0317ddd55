''' <summary>
''' The shared SQL text, affected-row count and connection of the older data code, and the
''' operations log.
''' </summary>
Module bmADODB
    Public vSQL As String = ""
    Public vRecAffected As Integer

    ''' <summary>
    ''' The older name of FitsDB.goFC.
    ''' </summary>
    Public ReadOnly Property gCnt As FitsConnection
        Get
            Return FitsDB.goFC
        End Get
    End Property

    ''' <summary>
    ''' Appends one line to the log: time, user, program, title and message. poExtra is accepted
    ''' for the callers and not used.
    ''' </summary>
    Public Sub WriteAPLog(ByVal psProgram As String, ByVal psTitle As String, ByVal psMessage As String, Optional ByVal poExtra As Object = Nothing)
        WriteLog(gUserID & " " & psProgram & " [" & psTitle & "] " & psMessage)
    End Sub
End Module
