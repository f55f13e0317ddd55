''' <summary>
''' Test helpers: the database connection that Sub Main opens, rows the tests set up, and answers to
''' the modal dialogs a job opens (a timer on the test's thread finds the open dialog and acts on it).
''' </summary>
Public Module Harness
    Public Const ConnectionString As String = "Host=127.0.0.1;Port=5432;Database=ap103;Username=ap103;Password=ap103"

    Private mbOpen As Boolean

    Public Sub OpenDb()
        If Not mbOpen Then
            mbOpen = True
            gCalendar = "yyyy/MM/dd"
            gLOGFile = IO.Path.Combine(IO.Path.GetTempPath(), "AP103.Tests.log")
            gERRFile = IO.Path.Combine(IO.Path.GetTempPath(), "AP103.Tests.err")
            FitsDB.goFC.Open(ConnectionString)
        End If
    End Sub

    Public Function Sql(ByVal psSQL As String) As FitsRS
        OpenDb()
        Return FitsDB.goFC.Execute(psSQL)
    End Function

    Public Function Scalar(ByVal psSQL As String) As String
        Dim rs As FitsRS = Sql(psSQL)
        Return If(rs.EOF, "", rs(0))
    End Function

    ''' <summary>Removes the categories, items and notes of the given type numbers, and rows named
    ''' after them in the side-dish and automatic-note ranges.</summary>
    Public Sub Clean(ByVal ParamArray piTypeNo() As Integer)
        For Each t As Integer In piTypeNo
            Sql("delete from menutype where typeno = " & t)
            Sql("delete from menuitem where typeno = " & t & " or remark like 'T" & t & "%'")
            Sql("delete from menunote where typeno = " & t & " or remark like 'T" & t & "%'")
        Next
    End Sub

    Public Sub SetParam(ByVal psName As String, ByVal psValue As String)
        Sql("delete from xxParam where ParamName = '" & psName & "'")
        If psValue IsNot Nothing Then Sql("insert into xxParam (ParamName, ParamValue) values ('" & psName & "', '" & psValue & "')")
    End Sub

    ''' <summary>Opens the main window as Sub Main does, on the test's database.</summary>
    Public Function OpenMain() As fmAP103
        OpenDb()
        Dim f As New fmAP103
        f.Show()
        Pump()
        Return f
    End Function

    ''' <summary>Opens the main window on category piTypeNo and selects the items tab, as the user does.</summary>
    Public Function OpenItems(ByVal piTypeNo As Integer) As fmAP103
        Dim f As fmAP103 = OpenMain()
        f.fgMenu.Row = RowOf(f.fgMenu, 1, CStr(piTypeNo))
        f.TabPage.SelectedIndex = 1
        Pump()
        Return f
    End Function

    Public Function RowOf(ByVal grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal col As Integer, ByVal text As String) As Integer
        For r As Integer = 1 To grid.Rows - 1
            If grid(r, col) = text Then Return r
        Next
        Return -1
    End Function

    ''' <summary>Types a value into a cell the way the user does: BeforeEdit, ValidateEdit, store.</summary>
    Public Sub EditCell(ByVal grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal row As Integer, ByVal col As Integer, ByVal text As String)
        grid.Row = row : grid.Col = col
        If grid.BeginEdit(True) Then
            grid.EditingControl.Text = text
            grid.EndEdit()
        End If
        Pump()
    End Sub

    Public Sub Pump()
        For i As Integer = 1 To 5
            Application.DoEvents()
        Next
    End Sub

    ''' <summary>A control and everything inside it (Mono's own dialogs name none of their controls).</summary>
    Public Function AllControls(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(k) {k}.Concat(AllControls(k)))
    End Function

    Public Sub Click(ByVal poForm As Control, ByVal psName As String)
        CType(poForm.Controls.Find(psName, True)(0), Button).PerformClick()
        Pump()
    End Sub

    ''' <summary>Presses the button captioned psText (Mono's own dialogs name none).</summary>
    Public Sub Press(ByVal c As Control, ByVal psText As String)
        AllControls(c).OfType(Of Button).First(Function(k) k.Text = psText).PerformClick()
        Pump()
    End Sub

    ''' <summary>Picks the row of psCode in the frmCombo list and presses OK; the codes listed go to
    ''' poCodes when given.</summary>
    Public Function PickCode(ByVal psCode As String, Optional ByVal poCodes As List(Of String) = Nothing) As Action(Of Form)
        Return Sub(d)
                   Dim k = CType(d.Controls.Find("fgCode", True)(0), C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
                   For r As Integer = 1 To k.Rows - 1
                       If poCodes IsNot Nothing Then poCodes.Add(k(r, 0))
                   Next
                   k.Row = RowOf(k, 0, psCode)
                   Click(d, "cmdOK")
               End Sub
    End Function

    ''' <summary>What the dialogs showed and how they were answered, in order.</summary>
    Public Seen As New List(Of String)
    Private ReadOnly mAnswers As New Queue(Of KeyValuePair(Of String, Action(Of Form)))
    <ThreadStatic> Private mTimer As Timer

    ''' <summary>Answers the next modal dialog whose Name or class is psForm with poAction
    ''' (Nothing closes it). Dialogs nobody answers are closed after a few seconds and recorded.</summary>
    Public Sub Answer(ByVal psForm As String, Optional ByVal poAction As Action(Of Form) = Nothing)
        mAnswers.Enqueue(New KeyValuePair(Of String, Action(Of Form))(psForm, poAction))
        If mTimer Is Nothing Then
            mTimer = New Timer With {.Interval = 100}
            AddHandler mTimer.Tick, AddressOf OnTick
            mTimer.Start()
        End If
    End Sub

    Public Sub AnswerClick(ByVal psForm As String, ByVal psButton As String)
        Answer(psForm, Sub(f) Click(f, psButton))
    End Sub

    Private ReadOnly mOpened As New Dictionary(Of Form, Date)

    Private Sub OnTick(ByVal sender As Object, ByVal e As EventArgs)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Not f.Visible OrElse Not f.Modal Then Continue For
            If mAnswers.Count > 0 AndAlso (f.Name = mAnswers.Peek.Key OrElse f.GetType.Name = mAnswers.Peek.Key) Then
                Dim a As Action(Of Form) = mAnswers.Dequeue.Value
                Seen.Add(f.Name & ":" & f.Text)
                f.BeginInvoke(Sub()
                                  If a Is Nothing Then f.Close() Else a(f)
                              End Sub)
                Return
            End If
            If Not mOpened.ContainsKey(f) Then mOpened(f) = Now
            If Now.Subtract(mOpened(f)).TotalSeconds > 4 Then
                Seen.Add("unanswered " & f.GetType.Name & ":" & f.Name & ":" & f.Text)
                mOpened.Remove(f)
                f.BeginInvoke(Sub() f.Close())
                Return
            End If
        Next
    End Sub

    ''' <summary>Fails when a queued answer was never used or a dialog went unanswered.</summary>
    Public Sub AllAnswered()
        Dim lsLeft As String = String.Join(",", mAnswers.Select(Function(k) k.Key))
        mAnswers.Clear()
        Assert.Equal("", lsLeft)
        Assert.DoesNotContain(Seen, Function(s) s.StartsWith("unanswered"))
    End Sub
End Module
