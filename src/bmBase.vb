''' <summary>
''' Settings, log files and the small shared procedures the forms call.
''' </summary>
Module bmBase
    ' Set by bmMain from App.config; a missing key leaves "".
    Public gvCustApp As String = ""
    Public gAPID As String = ""
    Public gvProdAPP As String = ""
    Public gIDMENUTitle As String = ""
    Public gUserID As String = ""
    Public gPOSID As String = ""
    Public gCustName As String = ""
    Public gCalendar As String = "yyyy/MM/dd"

    Public gLOGFile As String = IO.Path.Combine(App.Path, App.EXEName & ".log")
    Public gERRFile As String = IO.Path.Combine(App.Path, App.EXEName & ".err")

    ''' <summary>
    ''' The SQL text for the current time.
    ''' </summary>
    Public gGetDate As String = "now()"

    Public vMsg As String = ""

    Public Sub DoEvents()
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The captions are already in the program's language, so the text comes back as it is.
    ''' </summary>
    Public Function _T(ByVal psText As String, Optional ByVal psContext As String = "") As String
        Return psText
    End Function

    ''' <summary>
    ''' Logs the current Err to the error file and tells the user.
    ''' </summary>
    Public Sub ErrorProc(ByVal psProc As String)
        Dim lsMsg As String = psProc & ": " & Err.Number & " " & Err.Description
        ErrorSave(psProc)
        MsgBox(lsMsg, MsgBoxStyle.Exclamation, App.Title)
    End Sub

    ''' <summary>
    ''' Logs the current Err to the error file only.
    ''' </summary>
    Public Sub ErrorSave(ByVal psProc As String, Optional ByVal psMsg As String = "")
        WriteText(Format(Now, "yyyy/MM/dd HH:mm:ss") & " " & psProc & " " & psMsg & " " & Err.Number & " " & Err.Description, gERRFile)
    End Sub

    Public Sub WriteLog(ByVal psMsg As String)
        WriteText(Format(Now, "yyyy/MM/dd HH:mm:ss") & " " & psMsg, gLOGFile)
    End Sub

    ''' <summary>
    ''' An SQL string literal with its quotes doubled. pbUnicode is kept for the callers: the
    ''' literal is the same either way.
    ''' </summary>
    Public Function QuotStr(ByVal psText As String, Optional ByVal pbUnicode As Boolean = True) As String
        Return "'" & Replace(psText & "", "'", "''") & "'"
    End Function

    ''' <summary>
    ''' The text in double quotes (inner ones doubled), e.g. for one command-line argument.
    ''' </summary>
    Public Function QuotStrDQ(ByVal psText As String) As String
        Return """" & Replace(psText & "", """", """""") & """"
    End Function

    ''' <summary>
    ''' Removes the double quotes around a file field and undoubles the inner ones; other text is
    ''' returned as it is.
    ''' </summary>
    Public Function UnQuot(ByVal psText As String) As String
        If Len(psText) >= 2 AndAlso psText.StartsWith("""") AndAlso psText.EndsWith("""") Then
            Return Replace(psText.Substring(1, psText.Length - 2), """""", """")
        End If
        Return psText & ""
    End Function

    ''' <summary>
    ''' The number of numeric text (thousands separators allowed, as IsNumeric accepts them);
    ''' Nothing, DBNull and "" give 0, and other text is read as Val reads it.
    ''' </summary>
    Public Function ValFS(ByVal pvValue As Object) As Double
        If pvValue Is Nothing OrElse IsDBNull(pvValue) Then Return 0
        If IsNumeric(pvValue) Then Return CDbl(pvValue)
        Return Val(pvValue)
    End Function

    Public Function LeftFS(ByVal psText As String, ByVal piLen As Integer) As String
        Return Left(psText, piLen)
    End Function

    ''' <summary>
    ''' Format that also takes a date given as text.
    ''' </summary>
    Public Function FormatFS(ByVal pvValue As Object, ByVal psFormat As String) As String
        If IsDate(pvValue) Then Return Format(CDate(pvValue), psFormat)
        Return Format(pvValue, psFormat)
    End Function

    ''' <summary>
    ''' False when the text holds a line break.
    ''' </summary>
    Public Function CheckCRLF(ByVal psText As String) As Boolean
        Return InStr(psText, vbCr) = 0 AndAlso InStr(psText, vbLf) = 0
    End Function

    ''' <summary>
    ''' True when the text is a whole number.
    ''' </summary>
    Public Function CheckIntNum(ByVal psText As String) As Boolean
        Dim liValue As Integer
        Return Integer.TryParse(psText, liValue)
    End Function

    Public Function FileExists(ByVal psFile As String) As Boolean
        Return IO.File.Exists(psFile)
    End Function

    ''' <summary>
    ''' Appends one line to the file, in Encoding.Default unless another encoding is given.
    ''' </summary>
    Public Sub WriteText(ByVal psText As String, ByVal psFile As String, Optional ByVal pEncoding As System.Text.Encoding = Nothing)
        IO.File.AppendAllText(psFile, psText & vbCrLf, If(pEncoding, System.Text.Encoding.Default))
    End Sub

    ''' <summary>
    ''' Shows the file's text in a window.
    ''' </summary>
    Public Sub OpenTxtFile(ByVal psFile As String)
        Using loForm As New Form
            Dim loText As New TextBox
            loText.Multiline = True
            loText.ReadOnly = True
            loText.ScrollBars = ScrollBars.Both
            loText.WordWrap = False
            loText.Dock = DockStyle.Fill
            loText.Text = IO.File.ReadAllText(psFile, System.Text.Encoding.Default)
            loForm.Controls.Add(loText)
            loForm.Text = psFile
            loForm.Size = New Size(800, 600)
            loForm.StartPosition = FormStartPosition.CenterScreen
            loForm.ShowDialog()
        End Using
    End Sub

    ''' <summary>
    ''' Starts a program and returns at once; piWindowStyle 0 starts it without a window.
    ''' </summary>
    Public Sub StartProg(ByVal psFile As String, Optional ByVal psArgs As String = "", Optional ByVal piWindowStyle As Integer = 1)
        Dim loInfo As New ProcessStartInfo(psFile, psArgs)
        loInfo.UseShellExecute = False
        loInfo.CreateNoWindow = (piWindowStyle = 0)
        Process.Start(loInfo).Dispose()
    End Sub

    Public Sub Pause(ByVal pnSeconds As Double)
        Threading.Thread.Sleep(CInt(pnSeconds * 1000))
    End Sub

    Public Function GetPath(ByVal psFile As String) As String
        Return IO.Path.GetDirectoryName(psFile)
    End Function

    Public Function GetFileName(ByVal psFile As String) As String
        Return IO.Path.GetFileName(psFile)
    End Function

    ''' <summary>
    ''' A colour as VB6 hex text: "&amp;H" and six digits in blue-green-red order, e.g. red is
    ''' "&amp;H0000FF".
    ''' </summary>
    Public Function Color2VB6Str(ByVal pColor As Color) As String
        Return "&H" & (CInt(pColor.B) * 65536 + CInt(pColor.G) * 256 + pColor.R).ToString("X6")
    End Function

    ''' <summary>
    ''' The colour of VB6 hex text ("&amp;H" then blue-green-red digits, an ending "&amp;"
    ''' allowed); anything else gives pDefault.
    ''' </summary>
    Public Function TransLateColor(ByVal psColor As String, ByVal pDefault As Color) As Color
        Dim lnBGR As Long
        If UCase(LeftFS(psColor, 2)) <> "&H" Then Return pDefault
        If Not Long.TryParse(Mid(psColor, 3).TrimEnd("&"c), Globalization.NumberStyles.HexNumber, Nothing, lnBGR) OrElse lnBGR > &HFFFFFF Then Return pDefault
        Return Color.FromArgb(CInt(lnBGR And &HFF), CInt((lnBGR >> 8) And &HFF), CInt((lnBGR >> 16) And &HFF))
    End Function

    ''' <summary>
    ''' Shows a message on the form's message label. piLevel is accepted for the callers and not
    ''' used.
    ''' </summary>
    Public Sub DisplblMsg(ByVal plblMsg As Label, ByVal psMsg As String, Optional ByVal piLevel As Integer = 0)
        plblMsg.Text = psMsg
    End Sub

    Public Sub CCenterForm(ByVal pForm As Form)
        Dim loArea As Rectangle = Screen.PrimaryScreen.WorkingArea
        pForm.StartPosition = FormStartPosition.Manual
        pForm.Location = New Point(loArea.Left + (loArea.Width - pForm.Width) \ 2, loArea.Top + (loArea.Height - pForm.Height) \ 2)
    End Sub

    ''' <summary>
    ''' The captions are already in the program's language, so there is nothing to set.
    ''' </summary>
    Public Sub initCaption(ByVal pForm As Form, ByVal pbAll As Boolean)
    End Sub

    ''' <summary>
    ''' There is no permission system, so every control stays as the form set it.
    ''' </summary>
    Public Sub SetDispPM(ByVal pForm As Form)
    End Sub
End Module

''' <summary>
''' The program's name, folder, title and build date.
''' </summary>
Public NotInheritable Class App
    Public Shared ReadOnly Property EXEName As String
        Get
            Return GetType(App).Assembly.GetName().Name
        End Get
    End Property

    Public Shared ReadOnly Property Path As String
        Get
            Return IO.Path.GetDirectoryName(GetType(App).Assembly.Location)
        End Get
    End Property

    Public Shared ReadOnly Property Title As String
        Get
            Return EXEName
        End Get
    End Property

    Public Shared ReadOnly Property UpdateDate As String
        Get
            Return Format(IO.File.GetLastWriteTime(GetType(App).Assembly.Location), gCalendar)
        End Get
    End Property
End Class
