''' <summary>The buttons under the items grid.</summary>
Public Class ItemButtonTests
    Private Shared Function Item(ByVal psCols As String, ByVal psName As String) As String
        Return Scalar("select concat_ws('|', " & psCols & ") from menuitem where itemname = '" & psName & "' order by typeno limit 1")
    End Function

    <Fact>
    Public Sub PickersAndSwitchesWriteTheItem()
        Clean(723, 724)
        Sql("delete from xxcode where code = 'T72K'")
        Sql("insert into menutype (typeno, typename) values (723, 'T723 cat'), (724, 'T724 cat')")
        ItemTests.AddItem(723, 1, "T723 A")
        ItemTests.AddItem(723, 2, "T723 B", code:="T723c")
        ItemTests.AddItem(724, 1, "T723 A")
        Sql("insert into xxcode (codetype, code, dscp) values ('KPType', 'T72K', 'T723 printer')")
        Dim lsImg As String = IO.Path.Combine(App.Path, "ItemImg", "T723c.png")
        Dim f As fmAP103 = OpenItems(723)
        Try
            Dim g = f.fgItem
            ' Picture: refused without an item code; with one, the picture kept for the code is shown.
            IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(lsImg))
            Using b As New Drawing.Bitmap(3, 2)
                b.Save(lsImg, Drawing.Imaging.ImageFormat.Png)
            End Using
            g.Row = 1
            AnswerClick("frmSure", "cmdNo")
            Click(f, "cmdSetImage")
            g.Row = 2
            Dim lsTitle As String = ""
            Answer("fmItemImg", Sub(d)
                                    lsTitle = d.Controls.Find("lblTitle", True)(0).Text & " " & CType(d.Controls.Find("picImg", True)(0), PictureBox).Image.Width
                                    Click(d, "cmdExit")
                                End Sub)
            Click(f, "cmdSetImage")
            Assert.Equal("T723 B (T723c) 3", lsTitle)
            ' Item type and kitchen printer pickers; the printers are xxCode's KPType codes, then DO and NI.
            g.Row = 1
            Answer("frmCombo", PickCode("S1"))
            Click(f, "cmdSetItemType")
            Dim loCodes As New List(Of String)
            Answer("frmCombo", PickCode("T72K", loCodes))
            Click(f, "cmdSetKPType")
            Assert.Contains("T72K", loCodes)
            Assert.Equal("DO|NI", String.Join("|", loCodes.Skip(loCodes.Count - 2)))
            Assert.Equal("S1|T72K", g(1, 9) & "|" & g(1, 7))
            Assert.Equal("S1|T72K", Item("itemtype, kptype", "T723 A"))
            ' Kitchen printing off, and the same change for the same-named item when confirmed; on again alone.
            AnswerClick("frmSure", "cmdYes")
            Click(f, "cmdKPoff")
            Assert.Equal("-T72K|-T72K", g(1, 7) & "|" & Scalar("select kptype from menuitem where typeno = 724"))
            AnswerClick("frmSure", "cmdNo")
            Click(f, "cmdKPoff")
            Assert.Equal("T72K|-T72K", g(1, 7) & "|" & Scalar("select kptype from menuitem where typeno = 724"))
            ' Market price on and off.
            Click(f, "cmdOpenCode")
            Assert.Equal("Y|Y", g(1, 8) & "|" & Item("opencode", "T723 A"))
            Click(f, "cmdOpenCode")
            Assert.Equal("N", Item("opencode", "T723 A"))
            ' Hide and unhide by 900, and the colour kept in ImgFile.
            g.Row = 2
            Click(f, "cmdHideItem")
            Assert.Equal("902|902", g(2, 2) & "|" & Item("itemno", "T723 B"))
            Click(f, "cmdHideItem")
            Assert.Equal("2", Item("itemno", "T723 B"))
            f.ColorDialog1.Color = Drawing.Color.Red
            Answer("DialogForm", Sub(d) d.Controls.OfType(Of Button).First(Function(b) b.Text = "OK").PerformClick())
            Click(f, "cmdSetColor")
            Assert.Equal("&H0000FF|&H0000FF", g(2, 15) & "|" & Item("imgfile", "T723 B"))
            AllAnswered()
        Finally
            f.Dispose()
            Sql("delete from xxcode where code = 'T72K'")
            IO.File.Delete(lsImg)
            Clean(723, 724)
        End Try
    End Sub

    <Fact>
    Public Sub CopyDownCopyToCategoryAndRenumber()
        Clean(725, 726)
        Dim lsFile As String = App.Path & "\CopyS2Temp.txt"
        Sql("insert into menutype (typeno, typename) values (725, 'T725 cat'), (726, 'T726 cat')")
        ItemTests.AddItem(725, 1, "T725 A", code:="T725c")
        ItemTests.AddItem(725, 5, "T725 B")
        ItemTests.AddItem(725, 9, "T725 C", kp:="K2")
        ItemTests.AddItem(726, 20, "T726 X")
        Sql("update menuitem set price1 = 10 where itemname = 'T725 A'")
        Dim f As fmAP103 = OpenItems(725)
        Try
            Dim g = f.fgItem
            ' Row 4 is added by the add button, which leaves Price2/Price3 to the table's default.
            Click(f, "cmdAddMenuItem")
            ' Copy a cell to the rows below; the name column is refused.
            g.Row = 1 : g.Col = 3
            AnswerClick("frmMsg", "cmdOK")
            Click(f, "cmdCopyAll")
            g.Col = 4
            Click(f, "cmdCopyAll")
            Assert.Equal("10|10", g(4, 4) & "|" & Item("price1", "T725 C"))
            ' Renumber the selected rows from the first one's number.
            For r As Integer = 1 To 4
                g.IsSelected(r) = r = 2 Or r = 3
            Next
            Click(f, "cmdSortSelectedItem")
            Assert.Equal("1,5,6,10", Scalar("select string_agg(itemno::text, ',' order by itemno) from menuitem where typeno = 725"))
            ' Copy rows 1 and 4 (the one just added) into 726 with a suffix and new numbers after its highest.
            For r As Integer = 1 To 4
                g.IsSelected(r) = r = 1 Or r = 4
            Next
            Answer("frmCombo", PickCode("726"))
            ' Mono's InputBox is a plain Form (class "Form") with one text box and an OK button.
            Answer("Form", ItemTests.TypeOK(">(L)"))
            AnswerClick("frmSure", "cmdNo")
            Click(f, "cmdFastAdd")
            Assert.Equal("20 T726 X 0 K1,21 T725 A(L) 10 K1,22 品項10(L) 10 K", Scalar("select string_agg(concat_ws(' ', itemno, itemname, price1, kptype), ',' order by itemno) from menuitem where typeno = 726"))
            ' Cancelling the category pick writes the selected rows to the copy file instead.
            Answer("frmCombo")
            Click(f, "cmdFastAdd")
            Assert.Equal({"1,T725 A,0,0,0,K1,,T725c,,", "2,品項10,0,0,0,K,,,,"}, IO.File.ReadAllLines(lsFile))
            Assert.Equal("3", Scalar("select count(*) from menuitem where typeno = 726"))
            AllAnswered()
        Finally
            f.Dispose()
            IO.File.Delete(lsFile)
            Sql("delete from menuitem where itemname like 'T725%'")
            Clean(725, 726)
        End Try
    End Sub
End Class
