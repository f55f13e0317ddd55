''' <summary>The notes tab and the automatic notes tab; cmConvJP.ConvU2B through a note edit.</summary>
Public Class NoteTests
    ''' <summary>
    ''' Runs the query and joins each row's "listno:itemnote" with commas; ordering by ListNo and
    ''' then note text keeps the string stable when several categories hold the same note at the
    ''' same ListNo (three "1:T760 n1" entries below). No rows gives an empty string.
    ''' </summary>
    Private Shared Function Notes(ByVal where As String) As String
        Dim rs As FitsRS = Sql("select listno || ':' || itemnote from menunote where " & where & " order by listno, itemnote")
        Dim s As New List(Of String)
        Do While Not rs.EOF
            s.Add(rs(0))
            rs.MoveNext()
        Loop
        Return String.Join(",", s)
    End Function

    ''' <summary>
    ''' Visits every data row from 1 to Rows - 1 and sets IsSelected from membership in rows, so any
    ''' earlier selection is cleared. Row 0 is never touched.
    ''' </summary>
    Private Shared Sub SelectOnly(ByVal grid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal ParamArray rows() As Integer)
        For r As Integer = 1 To grid.Rows - 1
            grid.IsSelected(r) = rows.Contains(r)
        Next
    End Sub

    <Fact>
    Public Sub NotesTabListsAddsEditsDeletesAndCopies()
        Clean(760, 761, 762, 763, 764)
        Sql("insert into menutype (typeno, typename) values (760, 'T760'), (761, 'T761'), (762, 'T762'), (763, 'T763'), (764, 'T764')")
        ' 761 already holds 'T760 n1' at ListNo 5, so the copy step must leave it alone. 763
        ' starts with one unrelated note, which the copy-type step has to replace.
        Sql("insert into menunote (typeno, listno, itemnote, remark) values (760, 1, 'T760 n1', 'T760r'), (760, 2, 'T760 n2', 'T760r'), (761, 5, 'T760 n1', 'T760r'), (763, 9, 'T763 old', '')")
        ' Turns on the conversion that the kana edit relies on; the Finally block resets it to
        ' Nothing so later tests run without it.
        SetParam("Win10ConvJP", "Y")
        Dim f As fmAP103 = OpenMain()
        Try
            ' Only this test's categories stay listed, so "every category" means these.
            For r As Integer = f.fgMenu.Rows - 1 To 1 Step -1
                ' Walks upward from the last row because RemoveItem shifts the rows below the one
                ' removed. Any category outside 760 to 779 is dropped from the grid.
                If Val(f.fgMenu(r, 1)) < 760 Or Val(f.fgMenu(r, 1)) > 779 Then f.fgMenu.RemoveItem(r)
            Next
            f.fgMenu.Row = RowOf(f.fgMenu, 1, "760")
            ' Pump lets the tab change fill fgNote for the current category: a header row plus
            ' 760's two notes makes 3 rows.
            f.TabPage.SelectedIndex = 2
            Pump()
            Assert.Equal(3, f.fgNote.Rows)
            Assert.Equal("T760 n2", f.fgNote(2, 3))
            Click(f, "cmdAddMenuNote")
            ' The added note takes the next ListNo, 3, after the existing 1 and 2.
            Assert.Equal("1:T760 n1,2:T760 n2,3:口味3", Notes("typeno = 760"))
            Assert.Equal(3, f.fgNote.Row)
            ' A kana edit is stored converted (Win10ConvJP); a non-number ListNo is refused.
            EditCell(f.fgNote, 3, 3, "T760 あx")
            ' The refusal of "x" as a ListNo shows a message box, which this closes; the assert
            ' below still reads ListNo 3.
            Answer("MessageBoxForm")
            EditCell(f.fgNote, 3, 2, "x")
            Assert.Equal("1:T760 n1,2:T760 n2,3:T760 " & ChrW(&HF6F8) & "x", Notes("typeno = 760"))
            SelectOnly(f.fgNote, 3)
            AnswerClick("frmSure", "cmdYes")
            Click(f, "cmdDelMenuNote")
            ' Before the delete there were 4 rows (header plus three notes), so 3 rows left means
            ' only row 3 went.
            Assert.Equal(3, f.fgNote.Rows)
            ' Copy the current note to every other category that lacks it.
            f.fgNote.Row = 1
            ' 762, 763 and 764 each get the note at ListNo 1. 761 keeps its ListNo 5 copy and gets
            ' no second one.
            Click(f, "cmdCopy")
            Assert.Equal("1:T760 n1,1:T760 n1,1:T760 n1", Notes("typeno in (762, 763, 764) and itemnote = 'T760 n1'"))
            Assert.Equal("5:T760 n1", Notes("typeno = 761"))
            ' All notes replace those of 763; the selected ones are added to 764.
            Answer("frmCombo", PickCode("763"))
            Click(f, "cmdCopyType")
            ' Both the old 763 note and the copy made just above are gone, leaving exactly 760's
            ' two notes.
            Assert.Equal("1:T760 n1,2:T760 n2", Notes("typeno = 763"))
            SelectOnly(f.fgNote, 2)
            Answer("frmCombo", PickCode("764"))
            Click(f, "cmdCopyItems")
            ' 764 already had 'T760 n1' from cmdCopy, so adding only the selected row 2 gives two
            ' notes.
            Assert.Equal("1:T760 n1,2:T760 n2", Notes("typeno = 764"))
            AllAnswered()
        Finally
            f.Dispose()
            SetParam("Win10ConvJP", Nothing)
            Clean(760, 761, 762, 763, 764)
        End Try
    End Sub

    <Fact>
    Public Sub AutoNotesTabListsAddsEditsDeletesCopiesAndPastes()
        Clean(760)
        Sql("insert into menutype (typeno, typename) values (760, 'T760')")
        ' Item 1 carries AN in Remark, item 2 carries AN in CtrlFlag, and item 3 has neither. The
        ' asserts below show that the panel appears for item 1 and not for item 3.
        Sql("insert into menuitem (typeno, itemno, itemname, remark, ctrlflag) values (760, 1, 'T760 an', 'AN', ''), (760, 2, 'T760 b', '', 'AN'), (760, 3, 'T760 c', '', '')")
        ' An item's automatic notes sit under type 1001, with Remark holding the item's name.
        Sql("insert into menunote (typeno, listno, itemnote, remark) values (1001, 1, 'x1', 'T760 an'), (1001, 2, 'x2', 'T760 an')")
        Dim f As fmAP103 = OpenMain()
        Try
            f.fgMenu.Row = RowOf(f.fgMenu, 1, "760")
            f.TabPage.SelectedIndex = 1
            ' Goes back to the items tab to make the named item current, then opens tab 3 and
            ' pumps so the automatic notes reload for that item.
            Dim showItem = Sub(name As String)
                               f.TabPage.SelectedIndex = 1
                               f.fgItem.Row = RowOf(f.fgItem, 3, name)
                               f.TabPage.SelectedIndex = 3
                               Pump()
                           End Sub
            showItem("T760 c")
            Assert.False(f.pnlAN.Visible)
            showItem("T760 an")
            Assert.True(f.pnlAN.Visible)
            Assert.Equal(3, f.fgAutoNote.Rows)
            Click(f, "cmdAdd6")
            Assert.Equal("第3項", f.fgAutoNote(3, 3))
            EditCell(f.fgAutoNote, 3, 3, "x3")
            EditCell(f.fgAutoNote, 3, 2, "x")
            Assert.Equal("1:x1,2:x2,3:x3", Notes("typeno = 1001 and remark = 'T760 an'"))
            SelectOnly(f.fgAutoNote, 1)
            Click(f, "cmdDel6")
            Assert.Equal("2:x2,3:x3", Notes("typeno = 1001 and remark = 'T760 an'"))
            ' cmdAdd6 had raised the grid to 4 rows, so after deleting one it is back to 3.
            Assert.Equal(3, f.fgAutoNote.Rows)
            ' Copy both notes to the file and paste them to the item whose CtrlFlag is AN.
            SelectOnly(f.fgAutoNote, 1, 2)
            Click(f, "cmdCopyNote")
            showItem("T760 b")
            ' 'T760 b' has no notes yet, so only the header row is shown.
            Assert.Equal(1, f.fgAutoNote.Rows)
            Click(f, "cmdPasteNote")
            ' The pasted notes are numbered again from 1: x2 and x3, which were 2 and 3, become 1
            ' and 2.
            Assert.Equal("1:x2,2:x3", Notes("typeno = 1001 and remark = 'T760 b'"))
            Assert.Equal("x3", f.fgAutoNote(2, 3))
            AllAnswered()
        Finally
            f.Dispose()
            Clean(760)
        End Try
    End Sub
End Class
