''' <summary>The menu printout lists each category with its items, leaving out 900 and up.</summary>
Public Class PrintTests
    <Fact>
    Public Sub PrintMenuPreviewListsCategoriesAndItems()
        Clean(706, 707)
        ' 706's price captions S and M become headings of its header line. 707 has empty captions,
        ' so those heading cells stay blank.
        Sql("insert into menutype (typeno, typename, price1cap, price2cap) values (706, 'T706 cat', 'S', 'M'), (707, 'T707 cat', '', '')")
        ' The items are inserted with number 2 before 1; the expected lines show tea printed
        ' before cake.
        Sql("insert into menuitem (typeno, itemno, itemname, price1, price2, price3, opencode, itemcode, remark, itemtype) values " &
            "(706, 2, 'T706 cake', 50, 55, 0.01, 'Y', 'C2', 'AN', 'S1'), (706, 1, 'T706 tea', 30, 0, 0, '', '', '', ''), " &
            "(706, 905, 'T706 hidden', 1, 0, 0, '', '', '', ''), (707, 1, 'T707 soup', 0, 0, 0, '', '', '', '')")
        Dim f As fmAP103 = OpenMain()
        Dim lines As New List(Of String)
        Dim lsTitle As String = ""
        Try
            Answer("frmVSPBlank", Sub(p)
                                      Dim g = CType(p, frmVSPBlank).fgLines
                                      lsTitle = p.Text
                                      For r As Integer = 1 To g.Rows - 1
                                          Dim k As Integer = r
                                          ' Joins the first six cells of each preview row with "#"
                                          ' and trims the trailing "#", so a blank row becomes "".
                                          lines.Add(String.Join("#", Enumerable.Range(0, 6).Select(Function(c) g(k, c))).TrimEnd("#"c))
                                      Next
                                      p.Close()
                                  End Sub)
            Click(f, "cmdPrintMenu")
            AllAnswered()
            Assert.Equal("MENU", lsTitle)
            Assert.Equal("MENU", lines(0))
            Dim i As Integer = lines.IndexOf("No.#T706 cat#S#M##備註")
            Assert.True(i > 0, String.Join(vbLf, lines))
            ' The cake line shows the effect of OpenCode Y next to its name, and ItemCode, Remark,
            ' "-" and ItemType in the last column. An item with all three empty prints just "-". A
            ' blank line ends each category.
            Assert.Equal({"1#T706 tea#30###-", "2#T706 cake(時價)#50#55##C2AN-S1", "", "No.#T707 cat####備註", "1#T707 soup#0###-", ""}, lines.Skip(i + 1).Take(6))
        Finally
            f.Dispose()
            Clean(706, 707)
        End Try
    End Sub
End Class
