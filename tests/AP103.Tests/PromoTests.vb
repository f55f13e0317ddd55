''' <summary>The combination promotions, reached from the main window when CalcPromo is Y.</summary>
Public Class PromoTests
    <Fact>
    Public Sub PromotionsAddEditDelete()
        ' Removes rows named T708 and any row named 新組合 both before and after the test, so reruns
        ' start from the same table.
        Sql("delete from promo where promoname like 'T708%' or promoname = '新組合'")
        ' This row has to survive the deletion of the added row.
        Sql("insert into promo (promoname) values ('T708 keep')")
        SetParam("CalcPromo", "Y")
        Dim f As fmAP103 = OpenMain()
        ' The dialog handler fills these while fmPromo is open; they are asserted only after
        ' cmdPromo returns.
        Dim lsSaved As String = "", lsGrid As String = "", lsAfterDel As String = "", lsMsg As String = ""
        Try
            Answer("fmPromo", Sub(p)
                                  Dim fp = CType(p, fmPromo), g = fp.fgPromo
                                  Click(p, "cmdAdd")
                                  ' The added row is the last grid row, and its RNo from column 0
                                  ' keys the table queries below.
                                  Dim r As Integer = g.Rows - 1, lsRNo As String = g(r, 0)
                                  EditCell(g, r, 1, "T708 lunch")
                                  EditCell(g, r, 2, "T708 tea+T708 cake")
                                  EditCell(g, r, 3, "99.5")
                                  EditCell(g, r, 4, "weekday")
                                  ' A price that is not a number and a line break are refused.
                                  EditCell(g, r, 3, "abc")
                                  ' A non-number price is reported in lblMsg. The line break that
                                  ' follows is refused with frmMsg, and the grid keeps "T708
                                  ' lunch" and 99.5.
                                  lsMsg = fp.lblMsg.Text
                                  AnswerClick("frmMsg", "cmdOK")
                                  EditCell(g, r, 1, "T708" & vbLf & "x")
                                  lsGrid = g(r, 1) & "|" & g(r, 3) & "|" & (g(r, 6) <> "")
                                  lsSaved = Scalar("select concat_ws('|', promoname, items, promoprice, remark) from promo where rno = " & lsRNo)
                                  g.Row = r
                                  AnswerClick("frmSure", "cmdYes")
                                  Click(p, "cmdDel")
                                  ' RowOf gives -1 when no row matches, so the expected
                                  ' "True|-1|0" means 'T708 keep' is still listed and the added
                                  ' row is gone from both the grid and the table.
                                  lsAfterDel = (RowOf(g, 1, "T708 keep") > 0) & "|" & RowOf(g, 1, "T708 lunch") & "|" & Scalar("select count(*) from promo where rno = " & lsRNo)
                                  Click(p, "cmdExit")
                              End Sub)
            Click(f, "cmdPromo")
            AllAnswered()
            Assert.Equal("T708 lunch|T708 tea+T708 cake|99.5|weekday", lsSaved)
            Assert.Equal("T708 lunch|99.5|True", lsGrid)
            Assert.Equal("請輸入正確數字..", lsMsg)
            ' Only the selected row goes, from the grid and the table.
            Assert.Equal("True|-1|0", lsAfterDel)
            Assert.Equal("1", Scalar("select count(*) from promo where promoname = 'T708 keep'"))
        Finally
            f.Dispose()
            SetParam("CalcPromo", Nothing)
            Sql("delete from promo where promoname like 'T708%' or promoname = '新組合'")
        End Try
    End Sub
End Class
