<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>The main window opens with the categories and the per-store switches applied;
''' the log, the error file and Exit.</summary>
Public Class StartTests
    <Fact>
    Public Sub MainWindowLoadsCategoriesAndSwitches()
        Clean(701)
        Sql("insert into menutype (typeno, typename) values (701, 'T701 cat')")
        ' "Size/Ice" is split into two header labels for columns 16 and 17; column 17 is shown and
        ' column 18 stays hidden, since only two labels are given.
        SetParam("CustItemRemark", "Size/Ice")
        SetParam("CalcPromo", "y")
        SetParam("Win10ConvJP", "y")
        Dim f As fmAP103 = OpenMain()
        Try
            ' fgMenu has one header row above the row for each category.
            Assert.Equal(CInt(Scalar("select count(*) from menutype")) + 1, f.fgMenu.Rows)
            Assert.True(RowOf(f.fgMenu, 1, "701") > 0)
            Assert.Equal("Size", f.fgItem(0, 16))
            Assert.Equal("Ice", f.fgItem(0, 17))
            Assert.False(f.fgItem.ColHidden(17))
            Assert.True(f.fgItem.ColHidden(18))
            Assert.True(f.cmdPromo.Visible)
            Assert.False(f.TabPage.TabPages(4).TabVisible)
            ' Win10ConvJP: kana in a typed name are stored converted.
            EditCell(f.fgMenu, RowOf(f.fgMenu, 1, "701"), 2, "T701 あア")
            Assert.Equal("T701 " & ChrW(&HF6F8) & ChrW(&HF74B), Scalar("select typename from menutype where typeno = 701"))
        Finally
            f.Dispose()
            SetParam("CustItemRemark", Nothing)
            SetParam("CalcPromo", Nothing)
            SetParam("Win10ConvJP", Nothing)
            Clean(701)
        End Try
    End Sub

    ''' <summary>The editions lock the editing controls; a BHQ menu title keeps them all.</summary>
    <Fact>
    Public Sub EditionSwitchesLockControls()
        OpenDb()
        ' CalcPromo is on, so cmdPromo can be enabled in the editions that allow it.
        SetParam("CalcPromo", "Y")
        ' Builds an eight-character signature: three grid editability flags (fgMenu, fgItem,
        ' fgNote), then five button-enabled flags. The globals are set before New because the form
        ' is checked as soon as it is built. For example, "01000100" means only fgItem is editable
        ' and only cmdPromo is enabled.
        Dim sig = Function(psApp As String, psTitle As String) As String
                      gvCustApp = psApp : gIDMENUTitle = psTitle
                      Using f As New fmAP103
                          Dim ed = {f.fgMenu, f.fgItem, f.fgNote}.Select(Function(g) If(g.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDNone, "0", "1"))
                          Dim en = {f.cmdAddMenutype, f.cmdLoadTCFile, f.cmdPromo, f.cmdSetImage, f.cmdDelMenuItem}.Select(Function(b) If(b.Enabled, "1", "0"))
                          Return String.Concat(ed) & String.Concat(en)
                      End Using
                  End Function
        Try
            Assert.Equal("11111111", sig("", ""))
            Assert.Equal("00000110", sig("HQM", ""))
            Assert.Equal("00000000", sig("STL", ""))
            Assert.Equal("01000100", sig("DORRALIO", ""))
            Assert.Equal("11111111", sig("STL", "BHQ menu"))
        Finally
            ' The globals are reset so later tests build the form in the default edition.
            gvCustApp = "" : gIDMENUTitle = ""
            SetParam("CalcPromo", Nothing)
        End Try
    End Sub

    ''' <summary>AP103.exe started from its build output with its AP103.exe.config, as the user starts
    ''' it, comes up: it keeps running, logs its version beside itself and writes no error.</summary>
    <Fact>
    Public Sub BuiltProgramStarts()
        ' Walks up from the test output folder to the first folder that holds src/bin/AP103.exe.
        Dim d As String = AppDomain.CurrentDomain.BaseDirectory
        Do Until IO.File.Exists(IO.Path.Combine(d, "src", "bin", "AP103.exe"))
            d = IO.Path.GetDirectoryName(d)
        Loop
        d = IO.Path.Combine(d, "src", "bin")
        Dim lsLog As String = IO.Path.Combine(d, "AP103.log"), lsErr As String = IO.Path.Combine(d, "AP103.err")
        ' The sizes before the start are recorded, so only bytes appended by this run are read and
        ' compared; a missing file counts as 0.
        Dim lnLog As Long = If(IO.File.Exists(lsLog), New IO.FileInfo(lsLog).Length, 0)
        Dim lnErr As Long = If(IO.File.Exists(lsErr), New IO.FileInfo(lsErr).Length, 0)
        ' The program runs under mono with src/bin as its working directory, where
        ' AP103.exe.config lies beside it.
        Dim p As Process = Process.Start(New ProcessStartInfo("mono", "AP103.exe") With {.WorkingDirectory = d, .UseShellExecute = False})
        Try
            Dim lsNew As String = ""
            ' Polls up to 60 times every 500 ms (about 30 s), decoding only the newly appended log
            ' bytes as UTF-8 until the version line appears.
            For i As Integer = 1 To 60
                Threading.Thread.Sleep(500)
                If IO.File.Exists(lsLog) AndAlso New IO.FileInfo(lsLog).Length > lnLog Then
                    lsNew = Text.Encoding.UTF8.GetString(IO.File.ReadAllBytes(lsLog).Skip(CInt(lnLog)).ToArray())
                    If lsNew.Contains("AP103: U.251113") Then Exit For
                End If
            Next
            Assert.Contains("AP103: U.251113", lsNew)
            ' After 2 more seconds the process must still be running and the error file must not
            ' have grown.
            Threading.Thread.Sleep(2000)
            Assert.False(p.HasExited)
            Assert.Equal(lnErr, If(IO.File.Exists(lsErr), New IO.FileInfo(lsErr).Length, 0))
        Finally
            ' The process is killed if still running, so it cannot outlive the test.
            If Not p.HasExited Then p.Kill()
            p.Dispose()
        End Try
    End Sub

    Private Shared Sub DoubleClick(ByVal c As Control)
        ' OnDoubleClick is protected, so it is raised through reflection, as a real double-click
        ' would raise it.
        GetType(Control).GetMethod("OnDoubleClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
        Pump()
    End Sub

    ''' <summary>Double-clicking the date shows the log, the mode label the error file (or
    ''' says it is missing); Exit closes the window opened through ShowForm.</summary>
    <Fact>
    Public Sub LogErrorFileAndExit()
        OpenDb()
        Dim lsLog As String = gLOGFile, lsErr As String = gERRFile
        ' GetTempFileName creates the file, so it is deleted at once and the program must write
        ' the log itself; the error path gets ".err" appended and does not exist yet, which
        ' produces the missing-file message.
        gLOGFile = IO.Path.GetTempFileName() : gERRFile = gLOGFile & ".err"
        IO.File.Delete(gLOGFile)
        Dim f As fmAP103 = OpenMain()
        Try
            Dim lsShown As String = ""
            Answer("Form", Sub(w)
                               lsShown = w.Controls(0).Text
                               w.Close()
                           End Sub)
            DoubleClick(f.lblDate)
            ' The log window must hold exactly one line: two space-free fields, then the version
            ' line, ending in CRLF.
            Assert.Matches("^\S+ \S+ AP103: U\.251113\r\n$", lsShown)
            DoubleClick(f.lblMode)
            Assert.Equal("沒找到檔案:" & gERRFile, f.lblMsg.Text)
            WriteText("T713 failure", gERRFile)
            Answer("Form", Sub(w)
                               lsShown = w.Controls(0).Text
                               w.Close()
                           End Sub)
            DoubleClick(f.lblMode)
            Assert.Equal("T713 failure" & vbCrLf, lsShown)
            ' A second window is opened through ShowForm, and the queued answer presses its Exit;
            ' afterwards it must be hidden.
            Dim m As New fmAP103
            AnswerClick("fmAP103", "cmdExit")
            m.ShowForm()
            Assert.False(m.Visible)
            m.Dispose()
            AllAnswered()
        Finally
            f.Dispose()
            ' The temporary files are removed and the saved global paths restored for later tests.
            IO.File.Delete(gLOGFile) : IO.File.Delete(gERRFile)
            gLOGFile = lsLog : gERRFile = lsErr
        End Try
    End Sub
End Class
