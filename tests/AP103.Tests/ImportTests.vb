''' <summary>Loading the two import files and their rules (ProcTCfile, ProcPCfile, SqlLiteral, the FitsRS writer).</summary>
Public Class ImportTests
    Private Const PCHead As String = "TypeNo,ItemNo,ItemName,ItemType,Price1,Price2,Price3,KPType,OpenCode,ItemCode,Remark,CtrlFlag,AvailTime"

    Private Shared Function WriteFile(ByVal name As String, ByVal ParamArray lines() As String) As String
        Dim p As String = IO.Path.Combine(IO.Path.GetTempPath(), name)
        IO.File.WriteAllLines(p, lines, System.Text.Encoding.Default)
        Return p
    End Function

    ''' <summary>The rows as lines joined by ";" (quoted as the writer quotes them when pbQuot).</summary>
    Private Shared Function Dump(ByVal sel As String, Optional ByVal pbQuot As Boolean = False) As String
        Dim rs As FitsRS = Sql(sel)
        Dim s As New List(Of String)
        Do While Not rs.EOF
            s.Add(rs.WriteToLine(pbQuot, "|"))
            rs.MoveNext()
        Loop
        Return String.Join(";", s)
    End Function

    Private Shared Function Items(ByVal typeNo As Integer) As String
        Return Dump("select itemno, itemname, price1, price2, price3, itemcode from menuitem where typeno = " & typeNo & " order by itemno")
    End Function

    ''' <summary>Mono's file dialog is a form: type the name into its file-name box and press Open.</summary>
    Private Shared Sub AnswerFile(ByVal path As String)
        Answer("DialogForm", Sub(d)
                                 AllControls(d).OfType(Of ComboBox).First(Function(c) c.GetType Is GetType(ComboBox) AndAlso c.DropDownStyle = ComboBoxStyle.DropDown).Text = path
                                 Press(d, "Open")
                             End Sub)
    End Sub

    <Fact>
    Public Sub LoadButtonsReadTheChosenFiles()
        Clean(760)
        Dim tc As String = WriteFile("TC760.txt", "TABLECSV,MENUTYPE", "TypeNo,TypeName", "760,T760 cat", "TABLECSV,MENUITEM", "TypeNo,ItemNo,ItemName,Price1,Price2,Price3,ItemType", "760,1,T760 tea,30,0,0,",
                                     "TABLECSV,menunote", "TypeNo,ListNo,ItemNote,Remark", "760,1,T760 less salt,", "760,2,T760 no egg,")
        Dim pc As String = WriteFile("PC760.txt", PCHead, "760,1,T760 tea,,45,0,0,K1,,,,,")
        Dim f As fmAP103 = OpenMain()
        Try
            AnswerFile(tc)
            AnswerClick("frmSure", "cmdYes")
            Click(f, "cmdLoadTCFile")
            Assert.True(RowOf(f.fgMenu, 1, "760") > 0)
            Assert.Equal("1|T760 tea|30|0|0|", Items(760))
            Assert.Equal("1|T760 less salt|;2|T760 no egg|", Dump("select listno, itemnote, remark from menunote where typeno = 760 order by listno"))
            ' A price-change file without the picture column keeps the item's colour.
            Sql("update menuitem set imgfile = '&H00FF00' where typeno = 760")
            AnswerFile(pc)
            AnswerClick("frmSure", "cmdYes")
            Click(f, "cmdLoadPCFile")
            Assert.Equal("1|T760 tea|45|0|0|", Items(760))
            Assert.Equal("&H00FF00", Scalar("select imgfile from menuitem where typeno = 760"))
            AllAnswered()
        Finally
            f.Dispose()
            Clean(760)
        End Try
    End Sub

    <Fact>
    Public Sub PriceFileRules()
        Clean(760, 761, 779)
        Sql("insert into menutype (typeno, typename) values (760, 'T760'), (761, 'T761')")
        Sql("insert into menuitem (typeno, itemno, itemname, itemcode) values (760, 101, 'T760 a', ''), (760, 102, 'T760 b', ''), (760, 950, 'T760 hid', ''), (760, 5, 'T760 gone', ''), (761, 7, 'T761 c', 'T760C'), (760, 8, 'T760 c', 'T760C')")
        Sql("update menuitem set price1 = 1, price2 = 0, price3 = 0 where typeno in (760, 761)")
        Dim msg As String = ""
        Try
            ' A header whose first names are wrong loads nothing.
            Assert.False(ProcPCfile(WriteFile("PC760.txt", PCHead.Replace("TypeNo,ItemNo", "ItemNo,TypeNo"), "101,760,T760 a,,9,0,0,,,,,,"), msg))
            Assert.Equal("1", Scalar("select price1 from menuitem where itemname = 'T760 a'"))
            ' Name match updates, a short row and an unknown category are skipped, ItemNo 0 deletes,
            ' a taken number becomes the highest below 900 plus one.
            Assert.True(ProcPCfile(WriteFile("PC760.txt", PCHead, "760,1,T760 a,,11,2,3,K1,,,,,", "760,1,T760 short",
                                             "779,1,T779 x,,1,0,0,,,,,,", "760,0,T760 gone,,0,0,0,,,,,,", "760,102,T760 new,,7,0,0,,,,,,"), msg))
            Assert.Equal("異動品項數: 2", msg)
            Assert.Equal("8|T760 c|1|0|0|T760C;101|T760 a|11|2|3|;102|T760 b|1|0|0|;103|T760 new|7|0|0|;950|T760 hid|1|0|0|", Items(760))
            Assert.Equal("0", Scalar("select count(*) from menuitem where itemname in ('T779 x', 'T760 short')"))
            ' A 14th column is written to ImgFile, "" included.
            Sql("update menuitem set imgfile = '&H00FFFF' where typeno = 760")
            Assert.True(ProcPCfile(WriteFile("PC760.txt", PCHead & ",ImgFile", "760,101,T760 a,,11,2,3,K1,,,,,,&H0000FF", "760,102,T760 b,,1,0,0,,,,,,,"), msg))
            Assert.Equal("&H0000FF|", Scalar("select string_agg(imgfile, '|' order by itemno) from menuitem where itemname in ('T760 a', 'T760 b')"))
            ' TALNONOR: an item code rewrites name and prices of every row with that code.
            gvCustApp = "TALNONOR"
            Assert.True(ProcPCfile(WriteFile("PC760.txt", PCHead, "760,8,T760 d,,5,6,7,,,T760C,,,"), msg))
            Assert.Equal("7|T760 d|5|6|7|T760C", Items(761))
            Assert.StartsWith("8|T760 d|5|6|7|T760C;", Items(760))
        Finally
            gvCustApp = ""
            Clean(760, 761, 779)
        End Try
    End Sub

    <Fact>
    Public Sub CategoryFileRules()
        Clean(760, 761, 762)
        Sql("insert into menutype (typeno, typename) values (760, 'T760 old'), (761, 'T761')")
        Sql("insert into menuitem (typeno, itemno, itemname, remark) values (760, 1, 'T760 old', ''), (761, 1, 'T761 a', ''), (10760, 1, 'T760 side', 'T760 ""q""')")
        Sql("insert into menunote (typeno, listno, itemnote) values (761, 1, 'T761 n')")
        Dim msg As String = ""
        Try
            ' CTRLFLAG is left out of a MENUTYPE section (MENUTYPE has no such column); *DELETE* only
            ' deletes; a category row first removes the category's items and notes.
            Assert.True(ProcTCfile(WriteFile("TC760.txt", "TABLECSV,menutype", "TypeNo,TypeName,CtrlFlag,Remark,Discount",
                                             "760,'T760 O''Neil',X,null,-12", "761,*delete*,,,",
                                             "TABLECSV,menuitem", "TypeNo,ItemNo,ItemName,Price1,ItemType,Remark,ItemCode",
                                             "760,2,""T760 """"q"""""",-12.5,S1,#T760 r#,1e3"), msg))
            Assert.Equal("異動類別數: 2", msg)
            Assert.Equal("T760 O'Neil||-12", Scalar("select typename || '|' || coalesce(remark, '') || '|' || discount from menutype where typeno = 760"))
            Assert.Equal("0", Scalar("select count(*) from menutype where typeno = 761"))
            ' SqlLiteral: doubled quotes, a bare number, #..# as quotes, 1e3 kept as text; an S1
            ' item removes the side dishes (type above 10000) whose Remark is its name.
            Assert.Equal("2|T760 ""q""|-12.5|S1|T760 r|1e3", Scalar("select itemno || '|' || itemname || '|' || price1 || '|' || itemtype || '|' || remark || '|' || itemcode from menuitem where typeno = 760"))
            Assert.Equal("0", Scalar("select count(*) from menuitem where itemname in ('T760 side', 'T761 a', 'T760 old')"))
            Assert.Equal("0", Scalar("select count(*) from menunote where typeno = 761"))
            ' A section with no data rows ends at the next marker line or at the end of the file.
            Assert.True(ProcTCfile(WriteFile("TC760.txt", "TABLECSV,menutype", "TypeNo,TypeName", "TABLECSV,menuitem", "TypeNo,ItemNo,ItemName", "762,1,T762 a",
                                             "TABLECSV,menunote", "TypeNo,ListNo,ItemNote"), msg))
            Assert.Equal("異動類別數: 0", msg)
            Assert.Equal("1|T762 a", Scalar("select string_agg(itemno || '|' || itemname, ';') from menuitem where typeno = 762"))
            ' A column name that is not a plain name stops the run.
            Assert.False(ProcTCfile(WriteFile("TC760.txt", "TABLECSV,MENUTYPE", "TypeNo,TypeName;drop", "762,T762"), msg))
            Assert.Equal("0", Scalar("select count(*) from menutype where typeno = 762"))
        Finally
            Clean(760, 761, 762)
        End Try
    End Sub

    <Fact>
    Public Sub WrittenFileReadsBack()
        Clean(760)
        Sql("insert into menuitem (typeno, itemno, itemname, price1, itemcode, remark, filedate, upddate) values " &
            "(760, 1, 'T760 ""a"" O''b', 12.50, '007', null, '2024-01-02 03:04:05', '2024-01-02 03:04:05'), (760, 2, 'T760 null', 0, '', 'null', '2024-01-02 03:04:05', null)")
        Dim sel As String = "select * from menuitem where typeno = 760 order by rno"
        Dim before As String = Dump(sel, True)
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "TC760.txt")
        Try
            Assert.True(Sql(sel).WriteToFile(file, "MENUITEM"))
            Sql("delete from menuitem where typeno = 760")
            Assert.True(ProcTCfile(file, ""))
            Assert.Equal(before, Dump(sel, True))
        Finally
            Clean(760)
        End Try
    End Sub
End Class
