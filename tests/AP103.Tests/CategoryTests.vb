''' <summary>The categories tab and the delete cascade of cmdDelMenutype.</summary>
Public Class CategoryTests
    ''' <summary>Presses the OK button of the colour dialog after setting its colour.</summary>
    Private Shared Sub PickColour(ByVal f As fmAP103, ByVal c As Drawing.Color)
        f.ColorDialog1.Color = c
        Answer("DialogForm", Sub(d) Press(d, "OK"))
    End Sub

    <Fact>
    Public Sub AddEditAndColourCategory()
        Clean(702, 703)
        Sql("insert into menutype (typeno, typename) values (702, 'T702 cat')")
        Sql("insert into menuitem (typeno, itemno, itemname) values (702, 1, 'T702 tea')")
        Sql("insert into menunote (typeno, listno, itemnote) values (702, 1, 'T702 hot')")
        Dim f As fmAP103 = OpenMain()
        Dim lsNewRNo As String = ""
        Try
            Dim g = f.fgMenu
            Dim r As Integer = RowOf(g, 1, "702")
            ' A number change carries the items and notes with it.
            EditCell(g, r, 1, "703")
            Assert.Equal("T702 cat", Scalar("select typename from menutype where typeno = 703"))
            Assert.Equal("703", Scalar("select typeno from menuitem where itemname = 'T702 tea'"))
            Assert.Equal("703", Scalar("select typeno from menunote where itemnote = 'T702 hot'"))
            ' Name, price captions, discount and remark are saved.
            EditCell(g, r, 2, "T703 cat")
            EditCell(g, r, 3, "Small")
            EditCell(g, r, 5, "Large")
            EditCell(g, r, 6, "10")
            EditCell(g, r, 7, "note")
            Assert.Equal("T703 cat|Small||Large|10|note", Scalar("select concat_ws('|', typename, price1cap, coalesce(price2cap, ''), price3cap, discount, remark) from menutype where typeno = 703"))
            Assert.NotEqual("", g(r, 9))
            ' A non-number in the number or discount column, and a line break in text, are refused.
            Answer("MessageBoxForm")
            EditCell(g, r, 1, "7o3")
            Answer("MessageBoxForm")
            EditCell(g, r, 6, "ten")
            AnswerClick("frmMsg", "cmdOK")
            EditCell(g, r, 2, "T703" & vbLf & "x")
            AnswerClick("frmMsg", "cmdOK")
            EditCell(g, r, 7, "a" & vbCrLf & "b")
            Assert.Equal("703|T703 cat|10|note", g(r, 1) & "|" & g(r, 2) & "|" & g(r, 6) & "|" & g(r, 7))
            Assert.Equal("T703 cat|10|note", Scalar("select concat_ws('|', typename, discount, remark) from menutype where typeno = 703"))
            ' Colour: kept as VB6 hex text in the remark.
            g.Row = r
            PickColour(f, Drawing.Color.Red)
            Click(f, "cmdSetTypeColor")
            Assert.Equal("&H0000FF", Scalar("select remark from menutype where typeno = 703"))
            Assert.Equal("&H0000FF", g(r, 7))
            Assert.Equal(Drawing.Color.Red.ToArgb(), f.cmdSetTypeColor.BackColor.ToArgb())
            ' Add: the next number after the highest, named as a placeholder, made current.
            Dim liMax As Integer = CInt(Scalar("select max(typeno) from menutype"))
            Click(f, "cmdAddMenutype")
            lsNewRNo = g(g.Rows - 1, 0)
            Assert.Equal(g.Rows - 1, g.Row)
            Assert.Equal((liMax + 1) & "|名稱", Scalar("select typeno || '|' || typename from menutype where rno = " & Val(lsNewRNo)))
            AllAnswered()
        Finally
            f.Dispose()
            If lsNewRNo <> "" Then Sql("delete from menutype where typename = '名稱' and rno = " & Val(lsNewRNo))
            Clean(702, 703)
        End Try
    End Sub

    ''' <summary>Deleting a category takes its items and notes, the automatic notes of its AN items
    ''' and the side dishes linked to its S1/SN/MM items, and nothing else; No keeps it all.</summary>
    <Fact>
    Public Sub DeleteCategoryCascades()
        Clean(704, 705)
        Sql("insert into menutype (typeno, typename) values (704, 'T704 cat'), (705, 'T705 cat')")
        Sql("insert into menuitem (typeno, itemno, itemname, remark, itemtype) values " &
            "(704, 1, 'T704 an', 'AN', ''), (704, 2, 'T704 set', '', 'S1'), (704, 3, 'T704 menu', '', 'MM'), (704, 4, 'T704 plain', '', 'S2'), " &
            "(705, 1, 'T705 keep', '', 'S1'), " &
            "(10001, 1, 'T704 side', 'T704 set', 'S2'), (10002, 1, 'T704 side2', 'T704 menu', 'S2'), (10001, 2, 'T704 side3', 'T704 plain', 'S2'), " &
            "(9999, 1, 'T704 low', 'T704 set', 'S2'), (10001, 3, 'T705 side', 'T705 keep', 'S2')")
        Sql("insert into menunote (typeno, listno, itemnote, remark) values (704, 1, 'T704 hot', ''), (1001, 1, 'T704 auto', 'T704 an'), " &
            "(1001, 2, 'T704 auto2', 'T704 plain'), (705, 1, 'T705 cold', '')")
        Dim f As fmAP103 = OpenMain()
        Try
            Dim rest = Function() Scalar("select string_agg(itemname, ',' order by itemname) from menuitem where itemname similar to 'T70(4|5)%'") & "/" &
                           Scalar("select string_agg(itemnote, ',' order by itemnote) from menunote where itemnote similar to 'T70(4|5)%'")
            Dim lsBefore As String = rest()
            f.fgMenu.Row = RowOf(f.fgMenu, 1, "704")
            AnswerClick("frmSure", "cmdNo")
            Click(f, "cmdDelMenutype")
            Assert.Equal(lsBefore, rest())
            AnswerClick("frmSure", "cmdYes")
            Click(f, "cmdDelMenutype")
            Assert.Equal(-1, RowOf(f.fgMenu, 1, "704"))
            Assert.Equal("0", Scalar("select count(*) from menutype where typeno = 704"))
            Assert.Equal("T704 low,T704 side3,T705 keep,T705 side/T704 auto2,T705 cold", rest())
            Assert.True(RowOf(f.fgMenu, 1, "705") > 0)
            AllAnswered()
        Finally
            f.Dispose()
            Clean(704, 705)
        End Try
    End Sub
End Class
