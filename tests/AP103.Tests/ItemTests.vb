''' <summary>The items tab, the rename carry-over of fgItem_ValidateEdit and CheckTextInvE.</summary>
Public Class ItemTests
    Friend Shared Sub AddItem(ByVal t As Integer, ByVal no As Integer, ByVal name As String, Optional ByVal kp As String = "K1",
                              Optional ByVal type As String = "", Optional ByVal remark As String = "", Optional ByVal code As String = "")
        Sql("insert into menuitem (typeno, itemno, itemname, price1, price2, price3, kptype, opencode, itemtype, remark, itemcode, ctrlflag, availtime, imgfile) values (" &
            t & ", " & no & ", '" & name & "', 0, 0, 0, '" & kp & "', 'N', '" & type & "', '" & remark & "', '" & code & "', '', '', '')")
    End Sub

    ''' <summary>Types psText into the dialog's first text box and presses its OK button.</summary>
    Friend Shared Function TypeOK(ByVal psText As String) As Action(Of Form)
        Return Sub(d)
                   Dim all = AllControls(d)
                   all.OfType(Of TextBox).First().Text = psText
                   all.OfType(Of Button).First(Function(b) b.Name = "cmdOK" OrElse b.Text = "OK").PerformClick()
               End Sub
    End Function

    <Fact>
    Public Sub ItemsTabListsAddsEditsSearchesAndDeletes()
        Clean(720, 721)
        Sql("delete from orderi where itemname like 'T72%'")
        Sql("insert into menutype (typeno, typename) values (720, 'T720 cat')")
        AddItem(720, 1, "T720 A", remark:="N/L/Hot")
        AddItem(720, 2, "T720 B")
        Sql("insert into orderi (typeno, itemname) values (720, 'T720 B'), (720, 'T720 B'), (720, 'T720 A')")
        SetParam("CustItemRemark", "Size/Ice/Sugar")
        Dim f As fmAP103 = OpenItems(720)
        Try
            Dim g = f.fgItem
            ' The tab lists the category's items, the remark split into its R1-R3 parts.
            Assert.Equal(3, g.Rows)
            Assert.Equal("T720 A|T720 B", g(1, 3) & "|" & g(2, 3))
            Assert.Equal("N|L|Hot|", g(1, 10) & "|" & g(1, 16) & "|" & g(1, 17) & "|" & g(1, 18))
            ' Add: the next item number, the new row made current.
            Click(f, "cmdAddMenuItem")
            Assert.Equal(4, g.Rows)
            Assert.Equal(3, g.Row)
            Assert.Equal("品項3", Scalar("select itemname from menuitem where typeno = 720 and itemno = 3"))
            ' Cell edits: a price must be a number (1,012.5 is saved as 1012.5), KPType is upper-cased,
            ' ItemType has at most 2 characters, a remark part is saved joined with the others.
            Dim rno As String = g(1, 0)
            Answer("MessageBoxForm")
            EditCell(g, 1, 4, "abc")
            EditCell(g, 1, 4, "1,012.5")
            EditCell(g, 1, 7, "k2")
            AnswerClick("frmMsg", "cmdOK")
            EditCell(g, 1, 9, "ABC")
            EditCell(g, 1, 9, "S1")
            EditCell(g, 1, 17, "Ice")
            Assert.Equal("1,012.5|K2|S1|N|L|Ice", g(1, 4) & "|" & g(1, 7) & "|" & g(1, 9) & "|" & g(1, 10) & "|" & g(1, 16) & "|" & g(1, 17))
            Assert.Equal("1012.5|K2|S1|N/L/Ice/", Scalar("select concat_ws('|', price1, kptype, itemtype, remark) from menuitem where rno = " & rno))
            ' A type change moves the item and, when confirmed, its order lines.
            AnswerClick("frmSure", "cmdYes")
            EditCell(g, 2, 1, "721")
            Assert.Equal("721", Scalar("select typeno from menuitem where itemname = 'T720 B'"))
            Assert.Equal("2|1", Scalar("select count(*) filter (where typeno = 721) || '|' || count(*) filter (where typeno = 720) from orderi where itemname like 'T720%'"))
            ' Delete the selected rows (1 and 3); the others stay.
            g.Row = 1
            For r As Integer = 1 To 3
                g.IsSelected(r) = r <> 2
            Next
            AnswerClick("frmSure", "cmdYes")
            Click(f, "cmdDelMenuItem")
            Assert.Equal(2, g.Rows)
            Assert.Equal("T720 B", Scalar("select string_agg(itemname, ',') from menuitem where itemname like 'T720%' or typeno = 720"))
            ' Search by name across the categories.
            Answer("frmANumKey", TypeOK("720 B"))
            Click(f, "cmdSearchItem")
            Assert.Equal(2, g.Rows)
            Assert.Equal("721|T720 B", g(1, 1) & "|" & g(1, 3))
            AllAnswered()
        Finally
            f.Dispose()
            SetParam("CustItemRemark", Nothing)
            Sql("delete from orderi where itemname like 'T72%'")
            Clean(720, 721)
        End Try
    End Sub

    ''' <summary>A rename is refused for a duplicate in the category or a special character; otherwise
    ''' the automatic notes, the linked side dishes (groups 10000 and up) and MATUSAGE follow it.</summary>
    <Fact>
    Public Sub RenameCarriesOverToNotesSideDishesAndMaterials()
        Clean(722)
        Sql("delete from matusage where itemname like 'T722%'")
        Sql("insert into menutype (typeno, typename) values (722, 'T722 cat')")
        AddItem(722, 1, "T722 S", type:="S1", remark:="AN")
        AddItem(722, 2, "T722 T")
        Sql("insert into menunote (typeno, listno, itemnote, remark) values (1001, 1, 'T722 n', 'T722 S')")
        Sql("insert into menuitem (typeno, itemno, itemname, remark) values (10001, 1, 'T722 x', 'T722 S'), (9999, 1, 'T722 y', 'T722 S')")
        Sql("insert into matusage (itemname) values ('T722 S')")
        Dim f As fmAP103 = OpenItems(722)
        Try
            Dim g = f.fgItem
            AnswerClick("frmMsg", "cmdOK")
            EditCell(g, 1, 3, "T722 T")
            AnswerClick("frmMsg", "cmdOK")
            EditCell(g, 1, 3, "T722:R")
            Assert.Equal("T722 S", g(1, 3))
            Assert.Equal("T722 S", Scalar("select itemname from menuitem where typeno = 722 and itemno = 1"))
            EditCell(g, 1, 3, "T722 R")
            Assert.Equal("T722 R", g(1, 3))
            Assert.Equal("T722 R|T722 R|T722 R|T722 S|T722 R", Scalar("select concat_ws('|', (select itemname from menuitem where typeno = 722 and itemno = 1), " &
                "(select remark from menunote where itemnote = 'T722 n'), (select remark from menuitem where itemname = 'T722 x'), " &
                "(select remark from menuitem where itemname = 'T722 y'), (select itemname from matusage where itemname like 'T722%'))"))
            AllAnswered()
        Finally
            f.Dispose()
            Sql("delete from matusage where itemname like 'T722%'")
            Clean(722)
        End Try
    End Sub

    <Fact>
    Public Sub CheckTextInvERefusesEachSpecialCharacter()
        Dim f As fmAP103 = OpenMain()
        Try
            For Each c As String In {"'", "<", ">", ":", """", "&"}
                Dim lsChar As String = ""
                Assert.False(f.CheckTextInvE("a" & c & "b", lsChar))
                Assert.Equal(c, lsChar)
            Next
            Dim lsNone As String = ""
            Assert.True(f.CheckTextInvE("Tea (L)/熱茶", lsNone))
            Assert.Equal("", lsNone)
        Finally
            f.Dispose()
        End Try
    End Sub
End Class
