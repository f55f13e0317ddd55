''' <summary>Side dishes (fmSetS2Item) and side-dish tiers (frmSetS2_LV), with the group
''' numbering of fmSetS2Item and the tier string of frmSetS2_LV.</summary>
Public Class SideDishTests
    ''' <summary>Clicks a grid cell with the mouse over it, as the user does.</summary>
    Private Shared Sub ClickCell(ByVal g As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal r As Integer, ByVal c As Integer)
        ' The current cell is set first, then the cursor is centred on the cell's display
        ' rectangle, looked up with r - 1 as the row index, so a handler that reads either the
        ' current cell or the mouse position sees this cell.
        g.Row = r : g.Col = c
        Dim rc As Drawing.Rectangle = g.GetCellDisplayRectangle(c, r - 1, False)
        Cursor.Position = g.PointToScreen(New Drawing.Point(rc.X + rc.Width \ 2, rc.Y + rc.Height \ 2))
        ' OnClick is protected, so it is found on Control through reflection and invoked on the
        ' grid to raise Click the way a real click does, before Pump runs.
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(g, {EventArgs.Empty})
        Pump()
    End Sub

    ''' <summary>
    ''' Answers a number-key dialog by typing the value into its input box and pressing OK.
    ''' </summary>
    Private Shared Sub Key(ByVal n As Form, ByVal psText As String)
        CType(n, frmNumKey).txtInput.Text = psText
        Click(n, "cmdOK")
    End Sub

    ''' <summary>
    ''' Gives one MENUITEM row as eight fields joined by "|", in the order typeno, itemno, itemname,
    ''' price1, kptype, itemtype, ctrlflag, imgfile, so an empty field shows as nothing between two
    ''' bars; psWhere must pick the row to compare.
    ''' </summary>
    Private Shared Function Row(ByVal psWhere As String) As String
        Return Scalar("select concat_ws('|', typeno, itemno, itemname, price1, kptype, itemtype, ctrlflag, imgfile) from menuitem where " & psWhere)
    End Function

    ''' <summary>Side dishes: refused for a plain item; for a set item: add (a new group, one past the
    ''' highest side-dish group), cell edits, quantity, kitchen printer (xxCode's KPType codes),
    ''' printing off, copy down, colour, renumber and delete, each written to MENUITEM.</summary>
    <Fact>
    Public Sub SideDishesAddEditAndButtons()
        Clean(740)
        ' The code is removed before it is inserted, so a row left from an earlier run cannot
        ' collide with the insert.
        Sql("delete from xxcode where code = 'T74K'")
        Sql("insert into xxcode (codetype, code, dscp) values ('KPType', 'T74K', 'T740 printer')")
        Sql("insert into menutype (typeno, typename) values (740, 'T740 cat')")
        ' Item 1 is a set (itemtype S1) and item 2 a plain item, which is used to check that side
        ' dishes are refused.
        Sql("insert into menuitem (typeno, itemno, itemname, itemtype) values (740, 1, 'T740 set', 'S1'), (740, 2, 'T740 soup', '')")
        Dim f As fmAP103 = OpenItems(740)
        Dim lsRow2 As String = "", lsMsg As String = "", loCodes As New List(Of String)
        Try
            ' With the plain item selected, cmdSetS2 must raise frmSure instead of opening
            ' fmSetS2Item.
            f.fgItem.Row = RowOf(f.fgItem, 3, "T740 soup")
            Answer("frmSure")
            Click(f, "cmdSetS2")
            Assert.StartsWith("frmSure:", Seen.Last)
            ' The expected group is one past the highest typeno above 2101; with no such row the
            ' sum is 1, and 10001 is expected instead, e.g. a highest group of 10003 gives 10004.
            Dim liGroup As Integer = CInt(Val(Scalar("select max(typeno) from menuitem where typeno > 2101"))) + 1
            If liGroup = 1 Then liGroup = 10001
            f.fgItem.Row = RowOf(f.fgItem, 3, "T740 set")
            Answer("fmSetS2Item", Sub(d)
                                      Dim s As fmSetS2Item = d, g = s.fgItem
                                      Click(d, "cmdAddS2")
                                      Click(d, "cmdAddS2")
                                      EditCell(g, 1, 3, "T740 A")
                                      ' Price "x" is not a number, so the form's message is
                                      ' captured here and compared later, before the valid price
                                      ' 15 is entered.
                                      EditCell(g, 1, 4, "x")
                                      lsMsg = s.lblMsg.Text
                                      EditCell(g, 1, 4, "15")
                                      ' The lower-case "k3" is expected back as "K3" in the
                                      ' kitchen-printer field.
                                      EditCell(g, 1, 7, "k3")
                                      EditCell(g, 1, 2, "5")
                                      ' Column 4 (price) of row 1 is the cell copied down, which
                                      ' gives row 2 the same price 15.
                                      g.Row = 1 : g.Col = 4
                                      Click(d, "cmdCopyDown")
                                      Answer("frmNumKey", Sub(n) Key(n, "3"))
                                      Click(d, "cmdAutoSetQty")
                                      ' A second quantity, 12, goes through a frmSure answer; row
                                      ' 1 still ends with itemtype Q3, so this round leaves the
                                      ' first quantity of 3 in place.
                                      Answer("frmNumKey", Sub(n) Key(n, "12"))
                                      Answer("frmSure")
                                      Click(d, "cmdAutoSetQty")
                                      ' Red is later stored in imgfile as &H0000FF, with the red
                                      ' byte in the last pair.
                                      s.ColorDialog1.Color = Drawing.Color.Red
                                      Answer("DialogForm", Sub(c) Press(c, "OK"))
                                      Click(d, "cmdAutoSetColor")
                                      ' Row 2 gets the T74K printer, and cmdS2KPtype then turns
                                      ' printing off for it, which is stored as a leading "-"
                                      ' (-T74K).
                                      g.Row = 2
                                      Answer("frmCombo", PickCode("T74K", loCodes))
                                      Click(d, "cmdAutoSetKPtype")
                                      Click(d, "cmdS2KPtype")
                                      ' With row 1 (number 5) selected, renumbering gives row 2
                                      ' number 6.
                                      g.IsSelected(1) = True
                                      Click(d, "cmdSortSetItems")
                                      ' The row's rno is read from column 0 of grid row 2 before
                                      ' that row is deleted.
                                      lsRow2 = Row("rno = " & g(2, 0))
                                      g.Row = 2
                                      AnswerClick("frmSure", "cmdYes")
                                      Click(d, "cmdDelS2")
                                      Click(d, "cmdExit")
                                  End Sub)
            Click(f, "cmdSetS2")
            AllAnswered()
            Assert.Equal("請輸入正確數字..", lsMsg)
            ' The combo must have offered every KPType code in xxcode, in code order.
            Assert.Equal(Scalar("select string_agg(code, '|' order by code) from xxcode where codetype = 'KPType'"), String.Join("|", loCodes))
            ' The second added row keeps its default name, which ends in its row number 2.
            Assert.Equal(liGroup & "|6|附餐品項-2|15|-T74K|||", lsRow2)
            Assert.Equal(liGroup & "|5|T740 A|15|K3|Q3||&H0000FF", Row("remark = 'T740 set'"))
        Finally
            f.Dispose()
            Sql("delete from xxcode where code = 'T74K'")
            Clean(740)
        End Try
    End Sub

    ''' <summary>Side dishes with the group numbering: the form lists the item's side dishes; add and pick
    ''' from the menu join the highest group in the list (add: next number in the group; pick: the
    ''' row count; a cancelled pick adds nothing); copy writes the selected rows to a file and paste
    ''' adds them, renamed, to another item (an empty list: one past the highest group in MENUITEM)
    ''' with the group's next free numbers. The picker's single-pick modes: a click or OK picks,
    ''' and Cancel after an earlier pick picks nothing.</summary>
    <Fact>
    Public Sub SideDishGroupsCopyPasteAndPick()
        Clean(741)
        Sql("insert into menutype (typeno, typename) values (741, 'T741 cat')")
        ' Both side dishes are tied to 'T741 set' through remark, one in group 9000 and one in
        ' group 10000; 'T741 set2' has none, and 'T741 tea' is the plain item to be picked, with
        ' printer K2 and a colour.
        Sql("insert into menuitem (typeno, itemno, itemname, itemtype, kptype, remark, ctrlflag, imgfile) values " &
            "(741, 1, 'T741 set', 'S1', '', '', '', ''), (741, 2, 'T741 set2', 'SN', '', '', '', ''), (741, 3, 'T741 tea', '', 'K2', '', '', '&H00FF00'), " &
            "(9000, 7, 'T741 egg', 'Q1', 'K1', 'T741 set', 'B', ''), (10000, 4, 'T741 rice', 'Q2', 'K1', 'T741 set', 'A', '&H00FFFF')")
        Dim f As fmAP103 = OpenItems(741)
        Dim liListed As Integer
        Try
            f.fgItem.Row = RowOf(f.fgItem, 3, "T741 set")
            Answer("fmSetS2Item", Sub(d)
                                      Dim g = CType(d, fmSetS2Item).fgItem
                                      ' The header row is excluded, so the assert of 2 shows that
                                      ' both side dishes are listed, the one in group 9000
                                      ' included.
                                      liListed = g.Rows - 1
                                      ' Add joins group 10000, the highest in the list, with
                                      ' number 5, one past rice's 4, and a default name ending in
                                      ' -5.
                                      Click(d, "cmdAddS2")
                                      ' The first pick is cancelled and the second confirmed, and
                                      ' only one tea row may result.
                                      For Each lsButton As String In {"cmdCancel", "cmdOK"}
                                          Answer("fmMenuDisp", Sub(m)
                                                                   Dim l = CType(m, fmMenuDisp).fgList
                                                                   ' A category is chosen by clicking its column 0,
                                                                   ' then an item by clicking its column 2.
                                                                   ClickCell(l, RowOf(l, 0, "741"), 0)
                                                                   ClickCell(l, RowOf(l, 2, "T741 tea"), 2)
                                                                   Click(m, lsButton)
                                                               End Sub)
                                          Click(d, "cmdSelectS2")
                                      Next
                                      ' The current row (egg) and the selected row (rice) are what
                                      ' cmdCopyS2 writes out for the paste into set2.
                                      g.Row = RowOf(g, 3, "T741 egg")
                                      g.IsSelected(RowOf(g, 3, "T741 rice")) = True
                                      Click(d, "cmdCopyS2")
                                      Click(d, "cmdExit")
                                  End Sub)
            Click(f, "cmdSetS2")
            Assert.Equal(2, liListed)
            Assert.Equal("10000|5|附餐品項-5|0|K|||", Row("remark = 'T741 set' and itemname like '附餐%'"))
            ' The picked tea keeps its printer K2 and colour but gets price 0, itemtype Q1 and
            ' number 4, the grid's row count once it is added.
            Assert.Equal("10000|4|T741 tea|0|K2|Q1||&H00FF00", Row("remark = 'T741 set' and itemname = 'T741 tea'"))
            Assert.Equal("1", Scalar("select count(*) from menuitem where remark = 'T741 set' and itemname = 'T741 tea'"))
            ' set2 has no side dishes, so pasted rows are expected in one past the highest typeno
            ' above 2101.
            Dim liGroup As Integer = CInt(Scalar("select max(typeno) from menuitem where typeno > 2101")) + 1
            f.fgItem.Row = RowOf(f.fgItem, 3, "T741 set2")
            Answer("fmSetS2Item", Sub(d)
                                      Answer("Form", Sub(b)
                                                         ' The paste asks for a rename; ">(L)" appends "(L)"
                                                         ' to each pasted name, as the final assert shows.
                                                         AllControls(b).OfType(Of TextBox).First.Text = ">(L)"
                                                         Press(b, "OK")
                                                     End Sub)
                                      Click(d, "cmdPasteS2")
                                      Click(d, "cmdExit")
                                  End Sub)
            Click(f, "cmdSetS2")
            ' The form's default instance is used directly to call the picker's single-pick
            ' functions.
            Dim loPick As fmMenuDisp = AP103.My.MyProject.Forms.fmMenuDisp, loType As Object = Nothing, loName As Object = Nothing
            ' The three rounds are: OK after setting the row; a click in column 1 with no button;
            ' and Cancel right after the two earlier picks.
            For Each lsButton As String In {"cmdOK", "", "cmdCancel"}
                Answer("fmMenuDisp", Sub(m)
                                         Dim l = CType(m, fmMenuDisp).fgList
                                         If lsButton = "" Then
                                             ClickCell(l, RowOf(l, 0, "741"), 1)
                                         Else
                                             l.Row = RowOf(l, 0, "741")
                                             Click(m, lsButton)
                                         End If
                                     End Sub)
                ' The outputs are reset each round, so the Cancel round proves that no earlier
                ' pick is written back; both stay Nothing and join to "|".
                loType = Nothing : loName = Nothing
                Assert.Equal(lsButton <> "cmdCancel", loPick.SelectType(loType, loName))
                Assert.Equal(If(lsButton = "cmdCancel", "|", "741|T741 cat"), loType & "|" & loName)
            Next
            Answer("fmMenuDisp", Sub(m)
                                     Dim l = CType(m, fmMenuDisp).fgList
                                     ClickCell(l, RowOf(l, 0, "741"), 0)
                                     ClickCell(l, RowOf(l, 2, "T741 tea"), 2)
                                 End Sub)
            ' SelectOneItem returns after the item cell is clicked, without any button being
            ' pressed.
            Assert.True(loPick.SelectOneItem())
            Assert.Equal("741|T741 tea", loPick.TypeNo & "|" & loPick.ItemName)
            AllAnswered()
            ' Pasted rows start at number 1 in the new group, keep printer, itemtype, ctrlflag and
            ' colour, and get price 0.
            Assert.Equal(liGroup & "|1|T741 egg(L)|0|K1|Q1|B|;" & liGroup & "|2|T741 rice(L)|0|K1|Q2|A|&H00FFFF",
                         Scalar("select string_agg(concat_ws('|', typeno, itemno, itemname, price1, kptype, itemtype, ctrlflag, imgfile), ';' order by itemname) from menuitem where remark = 'T741 set2'"))
        Finally
            f.Dispose()
            Clean(741)
        End Try
    End Sub

    ''' <summary>Side-dish tiers with the tier string: the tiers are the item's side-dish CtrlFlag values
    ''' (groups 10000 and up), a zero quantity is refused, and OK saves the quantities in tier order
    ''' joined by "/", "=" marking a mandatory tier, into the item's CtrlFlag and the items grid.</summary>
    <Fact>
    Public Sub SideDishTiersSavedIntoCtrlFlag()
        Clean(742)
        Sql("insert into menutype (typeno, typename) values (742, 'T742 cat')")
        ' The tiers come from ctrlflag in groups 10000 and up: B and A in 10000 and A again in
        ' 10001, giving the distinct tiers A and B; X is left out because its group is 9000.
        Sql("insert into menuitem (typeno, itemno, itemname, itemtype, remark, ctrlflag) values (742, 1, 'T742 set', 'S1', '', ''), " &
            "(10000, 1, 'T742 b', '', 'T742 set', 'B'), (10000, 2, 'T742 a', '', 'T742 set', 'A'), (10001, 3, 'T742 c', '', 'T742 set', 'A'), (9000, 1, 'T742 x', '', 'T742 set', 'X')")
        Dim f As fmAP103 = OpenItems(742)
        Dim lsTiers As String = ""
        Try
            Dim r As Integer = RowOf(f.fgItem, 3, "T742 set")
            f.fgItem.Row = r
            Answer("frmSetS2_LV", Sub(d)
                                      Dim g = CType(d, frmSetS2_LV).fgItem
                                      ' The expected "AB2" is tier A in row 1, tier B in row 2,
                                      ' and two tier rows below the header.
                                      lsTiers = g(1, 0) & g(2, 0) & (g.Rows - 1)
                                      ' With tier A at 2 and tier B still 0, OK must be refused
                                      ' through frmMsg.
                                      EditCell(g, 1, 1, "2")
                                      AnswerClick("frmMsg", "cmdOK")
                                      Click(d, "cmdOK")
                                      EditCell(g, 2, 1, "1")
                                      ' Select-all marks every tier, and the click on row 2's
                                      ' column 2 clears tier B again, so only A gets "=" in
                                      ' "2=/1".
                                      Click(d, "cmdSelectAll")
                                      ClickCell(g, 2, 2)
                                      AnswerClick("frmMsg", "cmdOK")
                                      Click(d, "cmdOK")
                                  End Sub)
            Click(f, "cmdSetLV")
            AllAnswered()
            Assert.Equal("AB2", lsTiers)
            Assert.Equal("2=/1", Scalar("select ctrlflag from menuitem where itemname = 'T742 set'"))
            ' Column 12 of the items grid shows ctrlflag, which must be updated without a reload.
            Assert.Equal("2=/1", f.fgItem(r, 12))
        Finally
            f.Dispose()
            Clean(742)
        End Try
    End Sub
End Class
