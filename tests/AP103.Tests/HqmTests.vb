''' <summary>HQM mode with the GoMenu stand-in in the working folder.</summary>
Public Class HqmTests
    <Fact>
    Public Sub OtherTabListsAndUnstopsAndKitchenSwitchTellsGoMenu()
        Clean(760)
        Sql("insert into menutype (typeno, typename) values (760, 'T760')")
        Sql("insert into menuitem (typeno, itemno, itemname, kptype) values (760, 1, 'T760 tea', 'K1')")
        Dim home As String = Environment.CurrentDirectory
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "T760hqm")
        ' Starts from an empty folder each run, so a stop list left by an earlier run cannot
        ' satisfy the waits below.
        If IO.Directory.Exists(dir) Then IO.Directory.Delete(dir, True)
        IO.Directory.CreateDirectory(IO.Path.Combine(dir, "C:", "GoBK"))
        Dim exe As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "..", "stubs", "GoMenu", "bin", "Debug", "net48", "GoMenu.exe")
        ' Backslash is an ordinary file-name character where chmod runs, so this copy is one file
        ' named "C:\GoBK\GoMenu.exe" directly in dir, while the next copy goes into the nested
        ' C:/GoBK folder; both spellings of the path then lead to the stub.
        IO.File.Copy(exe, IO.Path.Combine(dir, "C:\GoBK\GoMenu.exe"))
        IO.File.Copy(exe, IO.Path.Combine(dir, "C:", "GoBK", "GoMenu.exe"))
        ' WaitForExit makes the file executable before the program can try to start it.
        Process.Start("chmod", "+x " & QuotStrDQ(IO.Path.Combine(dir, "C:\GoBK\GoMenu.exe"))).WaitForExit()
        Dim stopList As String = IO.Path.Combine(dir, "GoMenuStop.txt")
        Dim f As fmAP103 = Nothing
        ' Waits for the GoMenu started by the program to finish, then checks its stop list.
        Dim stopped = Sub(yes As Boolean)
                          ' Polls every 100 ms for up to 15 seconds; the assertion after the loop
                          ' fails on timeout, and ReadAllText throws if the stop list was never
                          ' written.
                          Dim t As Date = Now.AddSeconds(15)
                          Do Until Now > t OrElse (IO.File.Exists(stopList) AndAlso IO.File.ReadAllText(stopList).Contains("T760 tea") = yes)
                              Threading.Thread.Sleep(100)
                          Loop
                          Assert.Equal(yes, IO.File.ReadAllText(stopList).Contains("T760 tea"))
                      End Sub
        Dim listStopped = Sub()
                              f.TabPage.SelectedIndex = 4
                              Dim sw As Stopwatch = Stopwatch.StartNew()
                              Click(f, "cmdStopItem")
                              ' Listing the stopped items must come back in under 2.9 seconds.
                              Assert.InRange(sw.Elapsed.TotalSeconds, 0, 2.9)
                              ' Two rows are the header row and the one stopped item.
                              Assert.Equal(2, f.fg5.Rows)
                              Assert.Equal("T760 tea", f.fg5(1, 0))
                          End Sub
        Dim kpOff = Sub(kp As String)
                        f.TabPage.SelectedIndex = 1
                        Click(f, "cmdKPoff")
                        Assert.Equal(kp, Scalar("select kptype from menuitem where typeno = 760"))
                        ' KPType "-K1" means printing is off, so the item must appear in the stop
                        ' list; "K1" means it must be gone.
                        stopped(kp = "-K1")
                    End Sub
        ' The program is opened with dir as its working folder; the Finally block restores the old
        ' folder and deletes dir.
        Environment.CurrentDirectory = dir
        f = OpenMain()
        Try
            Assert.True(f.TabPage.TabPages(4).TabVisible)
            f.fgMenu.Row = RowOf(f.fgMenu, 1, "760")
            f.TabPage.SelectedIndex = 1
            f.fgItem.Row = RowOf(f.fgItem, 3, "T760 tea")
            ' Kitchen printing off stops the item at GoMenu, the other tab lists it as soon as
            ' GoMenu answers, and printing on unstops it.
            kpOff("-K1")
            listStopped()
            kpOff("K1")
            f.TabPage.SelectedIndex = 4
            ' With nothing stopped, cmdStopItem shows frmMsg, and the grid keeps only its header
            ' row.
            AnswerClick("frmMsg", "cmdOK")
            Click(f, "cmdStopItem")
            Assert.Equal(1, f.fg5.Rows)
            ' Unstop from the list.
            kpOff("-K1")
            listStopped()
            f.fg5.Row = 1
            Click(f, "cmdUnStopItem")
            stopped(False)
            AllAnswered()
        Finally
            f.Dispose()
            Environment.CurrentDirectory = home
            IO.Directory.Delete(dir, True)
            Clean(760)
        End Try
    End Sub
End Class
