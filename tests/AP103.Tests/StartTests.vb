<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Job 1: the main window opens with the categories and the per-store switches applied.</summary>
Public Class StartTests
    <Fact>
    Public Sub MainWindowLoadsCategoriesAndSwitches()
        Clean(701)
        Sql("insert into menutype (typeno, typename) values (701, 'T701 cat')")
        SetParam("CustItemRemark", "Size/Ice")
        SetParam("CalcPromo", "y")
        Dim f As fmAP103 = OpenMain()
        Try
            Assert.Equal(CInt(Scalar("select count(*) from menutype")) + 1, f.fgMenu.Rows)
            Assert.True(RowOf(f.fgMenu, 1, "701") > 0)
            Assert.Equal("Size", f.fgItem(0, 16))
            Assert.Equal("Ice", f.fgItem(0, 17))
            Assert.False(f.fgItem.ColHidden(17))
            Assert.True(f.fgItem.ColHidden(18))
            Assert.True(f.cmdPromo.Visible)
            Assert.False(f.TabPage.TabPages(4).TabVisible)
        Finally
            f.Dispose()
            SetParam("CustItemRemark", Nothing)
            SetParam("CalcPromo", Nothing)
            Clean(701)
        End Try
    End Sub
End Class
