' Event handlers on a menu-setup form. They keep per-category note lines in MenuNote, item
' settings in MENUITEM and category colours in MenuType, and they print the menu. Each handler
' reads the current row of one grid (fgMenu, fgNote or fgItem), builds SQL in the shared
' bmADODB.vSQL, runs it through FitsDB.goFC and then copies the change into the grid so that the
' screen matches the table. Because bmADODB.vSQL is overwritten by every statement, each query
' must be built and executed before the next one starts. Errors jump to ErrorProc and resume at a
' cleanup label, which usually returns focus to the grid that was edited.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports System.Globalization.CultureInfo

Imports C1.Win.C1FlexGrid
Imports C1.C1Excel
Imports VB = Microsoft.VisualBasic

Partial Public Class fmAP103
    Inherits System.Windows.Forms.Form

    Dim msVER_ID As String = "U.251113"
    Dim msWin10ConvJP As String = ""

    'grid item  fix col 


    '交易模式
    Dim msMODE As String = ""

    '新增檔案
    Private Sub cmdAddMenuNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAddMenuNote.Click
        ' Any failure below is reported by ErrorProc, and then L0 still runs to restore focus to
        ' fgNote.
        On Error GoTo L1

        Dim ro As FitsRS
        Dim vTypeNo As String
        Dim vMax As String
        Dim la As Double
        ' Val then & "" turns the category cell into numeric text, so a blank or non-numeric cell
        ' becomes "0" and the queries below use TypeNo 0 rather than broken SQL.
        vTypeNo = Val(fgMenu(fgMenu.Row, FGMENU_TypeNo) & "") & ""
        vMax = ""

        bmADODB.vSQL = "select max(ListNo) as maxNO FROM MENUNOTE where TypeNo = " & vTypeNo
        ro = FitsDB.goFC.Execute(bmADODB.vSQL)
        ' A NULL maximum (no notes yet in this category) gives ro(0) & "" = "", and Val("") = 0,
        ' so it also falls to "1". For example, a stored maximum of 3 gives ListNo 4 and a default
        ' note text of the caption followed by "4".
        If ro.EOF Then
            vMax = "1"
        Else
            vMax = ro(0) & ""
            If Val(vMax) > 0 Then
                vMax = Val(vMax) + 1
            Else
                vMax = "1"
            End If
        End If

        bmADODB.vSQL = "Insert Into MenuNote ( TypeNo , ListNo , ItemNote ) values ("
        bmADODB.vSQL = bmADODB.vSQL & vTypeNo
        bmADODB.vSQL = bmADODB.vSQL & " , " & vMax
        ' The default note text is the translated caption with the new list number appended.
        ' QuotStr quotes it for the SQL literal.
        bmADODB.vSQL = bmADODB.vSQL & " , " & QuotStr(_T("口味", "") & vMax, False)
        bmADODB.vSQL = bmADODB.vSQL & " )"
        FitsDB.goFC.Execute(bmADODB.vSQL)


        ' The grid is reloaded from the table rather than having one row appended, so RNo and the
        ' dates set by the database appear in order of ListNo.
        bmADODB.vSQL = "select   RNo, TypeNo, ListNo, ItemNote, "
        bmADODB.vSQL = bmADODB.vSQL & " Remark, FileDate, UpdDate  from MenuNote Where TypeNo = " & vTypeNo
        bmADODB.vSQL = bmADODB.vSQL & " order by ListNo"
        FGLoad(fgNote, bmADODB.vSQL)
        fgNote.AutoSize(0, fgNote.Cols - 1)
        ' The new note has the highest ListNo, so selecting the last row puts the cursor on it.
        fgNote.Row = fgNote.Rows - 1


L0:
        On Error Resume Next
        fgNote.Focus()
        Exit Sub
L1:
        ErrorProc("cmdAddMenuNote_Click")
        Resume L0

    End Sub

    '刪除檔案
    Private Sub cmdDelMenuNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDelMenuNote.Click
        On Error GoTo L1

        Dim i, r As Integer
        Dim ii As Integer
        Dim s As String
        Dim ro As FitsRS
        Dim vRNo, vMsgStr As String

        ' The current row is remembered so that the cursor can go back to the same position after
        ' rows are removed.
        r = fgNote.Row
        ' Row 0 is the header, so nothing is deleted unless a data row is current.
        If fgNote.Row >= 1 Then
            vMsgStr = ""
            vMsgStr = vMsgStr & _T("確定要刪除選取資料嗎?", "")
            vMsgStr = vMsgStr & vbCrLf & " => " & fgNote.Item(r, FGNOTE_ItemNote)
            ' The confirmation names only the current row's note, and it adds a count when several
            ' rows are selected.
            If fgNote.SelectedRows > 1 Then
                vMsgStr = vMsgStr & _T("(共", "") & fgNote.SelectedRows & _T("筆)", "")
            End If

            If frmSure.ShowMsg(vMsgStr, "", True) = False Then
                GoTo L0
            End If

            ii = 0
            ' The loop walks from the bottom up because RemoveItem shifts every later row up by
            ' one. Going downward would skip the row that moves into a removed slot.
            For i = fgNote.Rows - 1 To 1 Step -1
                If fgNote.IsSelected(i) Then
                    vRNo = fgNote.Item(i, FGNOTE_RNo)
                    ' A row without RNo has no table record, so it is only removed from the grid.
                    If vRNo <> "" Then
                        bmADODB.vSQL = "Delete From MenuNote Where RNo = " & Val(vRNo)
                        FitsDB.goFC.Execute(bmADODB.vSQL)
                    End If

                    fgNote.RemoveItem(i)
                    ii = ii + 1
                End If
            Next i

            ' Setting Row to 0 first avoids pointing at a removed index. The old position is then
            ' restored, or clamped to the new last row. For example, with a header plus four rows,
            ' r = 4 and two rows deleted, Rows becomes 3 and the cursor lands on row 2.
            fgNote.Row = 0
            If r > fgNote.Rows - 1 Then
                fgNote.Row = fgNote.Rows - 1
            Else
                fgNote.Row = r
            End If


        End If

L0:
        On Error Resume Next
        fgNote.Focus()
        Exit Sub

L1:
        ErrorProc("cmdDelMenuNote_Click")
        Resume L0

    End Sub


    Private Sub cmdSetImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetImage.Click
        On Error GoTo L1
        If fgItem.Row >= 1 Then
            Dim vItemCode As String
            vItemCode = fgItem.Item(fgItem.Row, FGITEM_ItemCode)
            ' The image form is keyed by item code, so an item without a code is refused with a
            ' message.
            If vItemCode = "" Then
                Dim vMsgStr As String = _T("請先設定品項代碼!", "")
                frmSure.ShowMsg(vMsgStr, "", True)
            Else
                Dim vItemName As String = fgItem.Item(fgItem.Row, FGITEM_ItemName)
                fmItemImg.ShowForm(vItemName, vItemCode)
            End If
        End If
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("cmdSetImage_Click")
        Resume L0
    End Sub

    
    ''' <summary>
    ''' Builds a landscape, two-column preview. For each category row in fgMenu it prints a header
    ''' line, followed by one table line per MENUITEM row of that category in ItemNo order. Each
    ''' printed line is also passed to vsp.AddFGLine.
    ''' </summary>
    Private Sub PrintMenu()
        On Error GoTo L1

        Dim vsp As New frmVSPBlank
        Dim i As Integer

        vsp.ResetPage(10, "")
        With vsp.vsp
            ' With this separator, "#" splits the cells of a table line and ";" ends the line.
            ' Every string given to AddTable below is built in that form.
            .TableSep = "#;"
            .Orientation = VSPrinter8Lib.OrientationSettings.orLandscape
            Console.WriteLine("Docname:" & .DocName)
            .Columns = 2
            .PageBorder = VSPrinter8Lib.PageBorderSettings.pbAll
            .Footer = _T("列印日期", "") & ": " & DateTime.Now
            .LineSpacing = 120
            .SpaceBefore = 70
            .HdrFontSize = 8


        End With
        Dim vText As Object
        vsp.fvHeader = "MENU"
        vsp.vsp.StartDoc()
        vText = "MENU"

        With vsp.vsp
            Console.WriteLine("Docname:" & .DocName)

            .TextAlign = VSPrinter8Lib.TextAlignSettings.taCenterMiddle
            .FontName = _T("新細明體", "")
            .FontSize = 20
            .FontBold = True
            .Paragraph = vText.ToString

            vsp.AddFGLine(vText)

            ' Six widths for the six fields of a category line: "No.", the category name, three
            ' price captions and the remark label.
            Dim vFGFieldSize As String = "600#^2500#^1000#^1000#^1000#^1400;"

            Dim rs As FitsRS
            Dim vItemName As String = ""
            Dim vItemNo As String = ""

            Dim vPrtStr, vItemText As String
            Dim vItemNote As String
            Dim vItemNoteStr As String
            Dim vPromoNote As String

            Dim vItemCode As String
            Dim vOpenCode As String
            Dim vRemark As String
            Dim vItemType As String

            Dim vNote As String
            Dim vPrice1 As Object
            Dim vPrice2 As Object
            Dim vPrice3 As Object
            Dim vSetMenuNote As String
            ' Row 0 of fgMenu is the header, so the categories start at row 1.
            For i = 1 To fgMenu.Rows - 1
                Dim vTypeNo As Object = fgMenu.Item(i, FGMENU_TypeNo)
                Dim vTypeName As Object = fgMenu.Item(i, FGMENU_TypeName)
                Dim vPrice1Cap As Object = fgMenu.Item(i, FGMENU_Price1Cap)
                Dim vPrice2Cap As Object = fgMenu.Item(i, FGMENU_Price2Cap)
                Dim vPrice3Cap As Object = fgMenu.Item(i, FGMENU_Price3Cap)
                vPrtStr = "No.#" & vTypeName
                vPrtStr = vPrtStr & "#" & vPrice1Cap
                vPrtStr = vPrtStr & "#" & vPrice2Cap
                vPrtStr = vPrtStr & "#" & vPrice3Cap
                ' The remark caption also carries the ";" that ends the header line.
                vPrtStr = vPrtStr & _T("#備註;", "")

                vsp.AddFGLine(vPrtStr)

                ' The extra 200 added to CurrentY puts a gap between one category's items and the
                ' next category header.
                .CurrentY = .CurrentY + 200
                .FontSize = 14
                .FontBold = True
                .FontItalic = False
                .AddTable(vFGFieldSize, "", vPrtStr)
                bmADODB.vSQL = "select * "
                bmADODB.vSQL = bmADODB.vSQL & " FROM MENUITEM"
                ' Val keeps the category value numeric inside the SQL text.
                bmADODB.vSQL = bmADODB.vSQL & " Where TypeNo = " & Val(vTypeNo)

                bmADODB.vSQL = bmADODB.vSQL & " order by ItemNo "

                rs = FitsDB.goFC.Execute(bmADODB.vSQL)
                While Not rs.EOF

                    vItemName = rs("ItemName") & ""
                    vItemNo = rs("ItemNo") & ""
                    vItemCode = rs("ItemCode") & ""
                    vOpenCode = rs("OpenCode") & ""
                    vPrice1 = Val(rs("Price1") & "")
                    vPrice2 = Val(rs("Price2") & "")
                    vPrice3 = Val(rs("Price3") & "")

                    ' Items numbered 900 or above are left out of the printout. The jump still
                    ' reaches MoveNext, so the loop keeps advancing.
                    If Val(rs("ItemNo") & "") >= 900 Then
                        GoTo L1900
                    End If

                    ' A second or third price of 0 or 0.01 is printed as a blank cell, while
                    ' Price1 is always printed. For example, prices 80, 0.01 and 120 print as
                    ' "80", "" and "120".
                    If vPrice2 = 0 Or vPrice2 = 0.01 Then vPrice2 = ""
                    If vPrice3 = 0 Or vPrice3 = 0.01 Then vPrice3 = ""
                    vPrtStr = vItemNo & "#" & vItemName
                    ' When OpenCode is "Y", the caption in parentheses is appended to the item
                    ' name.
                    If vOpenCode = "Y" Then vPrtStr = vPrtStr & _T("(時價)", "")
                    vPrtStr = vPrtStr & "#" & vPrice1
                    vPrtStr = vPrtStr & "#" & vPrice2
                    vPrtStr = vPrtStr & "#" & vPrice3

                    vItemType = rs("ItemType") & ""
                    vRemark = rs("Remark") & ""
                    ' The last cell joins ItemCode and Remark directly, then "-" and ItemType.
                    ' Code "A12", an empty remark and type "S1" print as "A12-S1".
                    vPrtStr = vPrtStr & "#" & vItemCode & vRemark & "-" & vItemType
                    vPrtStr = vPrtStr & ";"

                    ' These widths match the header's widths, but the alignment prefixes differ:
                    ' the number is centred and the three price cells are right-aligned.
                    vText = "^600#2500#>1000#>1000#>1000#1400;"

                    .FontSize = 12
                    .FontBold = False
                    .FontItalic = False
                    .AddTable(vText, "", vPrtStr)
                    vsp.AddFGLine(vPrtStr)
L1900:
                    rs.MoveNext()

                End While
                vsp.AddFGLine("")
            Next

        End With


        ' EndDoc must come before ShowDialog so that the preview holds the finished document. vsp
        ' is disposed at L0 on both the normal path and the error path.
        vsp.vsp.EndDoc()

        vsp.ShowDialog()

L0:
        On Error Resume Next
        vsp.Dispose()
        Exit Sub

L1:
        ErrorProc("fmBK0105_PrintMenu")
        Resume L0

    End Sub

    Public Sub New()
        InitializeComponent()
        ' initForm runs after InitializeComponent because it needs the designer-created controls
        ' to exist.
        initForm()
    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo L1

        Dim vProgID As String = ""
        Dim vTitle As String = ""

        Dim vPrinter As New frmPrint

        ' Sets the shared gCustName before the print form is used.
        gCustName = _T("範例餐廳", "")

        vPrinter.ResetPage(10)
        vPrinter.fvHeader = _T("測試報表", "")
        vPrinter.fvProgID = "AP103"

        With vPrinter.vsp

            .StartDoc()
            Dim rs As FitsRS
            Dim vCode As String
            Dim vName As String

            Dim vHeadField As String = ""
            Dim vFieldSize As String
            vHeadField = _T("代碼|說明", "")
            ' In this sample the cells are split by "|", and the format gives a centred 1000-wide
            ' code column and a right-aligned 1500-wide description column.
            vFieldSize = "^1000|>1500"


            .TextAlign = VSPrinter8Lib.TextAlignSettings.taCenterMiddle
            .FontSize = 36
            .FontBold = True
            .Paragraph = "AP103"

            .FontSize = 14
            .FontBold = False
            .TextAlign = VSPrinter8Lib.TextAlignSettings.taLeftTop

            .CtlText = "AP103" & vbCrLf
            .CtlText = "AP103" & vbCrLf
            .CtlText = "AP103" & vbCrLf
            .CtlText = "AP104"

            .CtlText = "AP105"

            .CtlText = "AP106"
            .CtlText = "XXXXXXXXXXXX" & vbCrLf

            .FontSize = 14
            .FontBold = False
            .TextAlign = VSPrinter8Lib.TextAlignSettings.taLeftTop


            ' Lists every xxCode row, with no CodeType filter, as a code and description line
            ' under the heading.
            rs = FitsDB.goFC.Execute("Select * From xxCode ")

            vCode = ""
            vName = ""
            .AddTable(vFieldSize, "", vHeadField)
            While Not rs.EOF
                vCode = rs("Code")
                vName = rs("Dscp")

                .AddTable(vFieldSize, vHeadField, vCode & "|" & vName, "", "", True)

                rs.MoveNext()

            End While

            .TextBox("中文OK!!abc", 10000, 500, 3000, 1000)
            .EndDoc()

        End With


        vPrinter.ShowDialog()

L0:
        On Error Resume Next
        vPrinter.Dispose()
        Exit Sub
L1:
        ErrorProc("Button5_Click")
        Resume L0
    End Sub

    Private Sub vsp_StartDocEvent(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub cmdPrintMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrintMenu.Click
        On Error GoTo L1

        Dim vProgID As String = ""
        Dim vTitle As String = ""

        ' All of the printing work, including its own error handling, happens in PrintMenu.
        PrintMenu()

L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("cmdPrintMenu_Click")
        Resume L0

    End Sub

    Private Sub cmdSetTypeColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetTypeColor.Click
        On Error GoTo L1

        Dim vProgID As String = ""
        Dim vTitle As String = ""

        Dim vRNo As Object
        Dim vColor As String

        If fgMenu.Row >= 1 Then
            Dim vRow As Integer = fgMenu.Row
            ' RNo is read before the colour dialog opens, so the update targets the row that was
            ' current when the button was pressed.
            vRNo = fgMenu.Item(vRow, FGMENU_Rno)
            Dim dr As DialogResult
            dr = ColorDialog1.ShowDialog
            ' Cancelling the dialog leaves the grid, the table and the button colour unchanged.
            If dr <> Windows.Forms.DialogResult.Cancel Then
                ' The colour is stored in MenuType.Remark as the string Color2VB6Str produces. The
                ' grid's Remark cell holds that same string.
                vColor = Color2VB6Str(ColorDialog1.Color)
                fgMenu.Item(vRow, FGMENU_Remark) = vColor
                bmADODB.vSQL = "Update MenuType Set Remark = " & QuotStr(vColor, False)
                bmADODB.vSQL = bmADODB.vSQL & " Where RNo = " & Val(vRNo & "")
                FitsDB.goFC.Execute(bmADODB.vSQL)
                ' The button shows the chosen colour, with white as the fallback colour passed to
                ' TransLateColor.
                cmdSetTypeColor.BackColor = TransLateColor(vColor, Color.White)
            End If

        End If

L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("cmdSetTypeColor_Click")
        Resume L0

    End Sub

    Private Sub cmdPromo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPromo.Click
        On Error GoTo L1

        Dim vProgID As String = ""
        Dim vTitle As String = ""


        fmPromo.ShowForm()


L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("cmdPromo_Click")
        Resume L0

    End Sub

    Private Sub cmdSetItemType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetItemType.Click
        On Error GoTo L1

        Dim vProgID As String = ""
        Dim vTitle As String = ""
        Dim sSql As String
        Dim vSql As String

        If fgItem.Row >= 1 Then
            Dim vRNo As Integer
            Dim vItemType, vItemName As String
            Dim vNewItemType As String = ""
            Dim frmC As New frmCombo
            With frmC
                ' Rows is set to 1 so that only the header row remains before the fixed list of
                ' type codes and their captions is added.
                .fgCode.Rows = 1
                .fgCode.AddItem("S1" & vbTab & _T("套餐主項", ""))
                .fgCode.AddItem("SN" & vbTab & _T("套餐主項(NS)", ""))
                .fgCode.AddItem("S2" & vbTab & _T("套餐附餐", ""))
                .fgCode.AddItem("SX" & vbTab & _T("套餐附餐(NS)", ""))
                .fgCode.AddItem("A1" & vbTab & _T("口味品項", ""))
                .fgCode.AddItem("NS" & vbTab & _T("不計服務費", ""))
                .fgCode.AddItem("NT" & vbTab & _T("免稅品項", ""))
                .fgCode.AddItem("MM" & vbTab & _T("選單項目", ""))
                ' PickList returns False when nothing is chosen, and the jump skips the update and
                ' the log line.
                If .PickList(vNewItemType) = False Then
                    GoTo L0
                End If
            End With

            vItemType = vNewItemType
            vRNo = Val(fgItem.Item(fgItem.Row, FGITEM_RNo))

            bmADODB.vSQL = "UPDATE MENUITEM Set ItemType = " & QuotStr(vItemType, False)
            ' UpdDate is set from the date string supplied by FitsDB.goFC, so the timestamp is
            ' produced by the data layer.
            bmADODB.vSQL = bmADODB.vSQL & " , UpdDate = " & FitsDB.goFC.GetDateString
            bmADODB.vSQL = bmADODB.vSQL & " WHERE RNo = " & vRNo

            Dim vCtr As Integer

            ' vCtr receives the number of rows affected. When no MENUITEM row has this RNo, the
            ' grid is left unchanged.
            FitsDB.goFC.Execute(bmADODB.vSQL, vCtr)

            If vCtr > 0 Then
                fgItem.Item(fgItem.Row, FGITEM_ItemType) = vItemType
                Dim dr As FitsRS
                Dim vNewUpdDate As Object
                bmADODB.vSQL = "Select UpdDate From MENUITEM "
                bmADODB.vSQL = bmADODB.vSQL & " WHERE RNo = " & vRNo
                ' UpdDate is read back from the table so that the grid shows the stored value
                ' rather than a time computed on this machine.
                dr = FitsDB.goFC.Execute(bmADODB.vSQL)
                vNewUpdDate = dr("UpdDate")
                fgItem.Item(fgItem.Row, FGITEM_UpdDate) = vNewUpdDate
            End If

            ' The log line is written even when no row matched. It pairs the item name with the
            ' new type after ":=>".
            vItemName = fgItem.Item(fgItem.Row, FGITEM_ItemName)
            vProgID = ":=>" & vItemType
            vProgID = "[修改品項類別]" & vItemName & vProgID
            bmADODB.WriteAPLog(App.EXEName, _T("MENU設定", ""), vProgID)

        End If
L0:
        On Error Resume Next
        fgItem.Col = FGITEM_ItemType
        fgItem.Focus()
        Exit Sub

L1:
        ErrorProc("cmdSetItemType_Click")
        Resume L0

    End Sub

    Private Sub lblTitle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblTitle.Click
        On Error GoTo L1

        Dim vProgID As String = ""
        Dim vTitle As String = ""
        Dim sSql As String
        Dim vSql As String

L0:
        On Error Resume Next
        Exit Sub

L1:
        ErrorProc("lblTitle_Click")
        Resume L0

    End Sub

    Private Sub cmdSetColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetColor.Click
        On Error GoTo L1

        Dim vProgID As String = ""
        Dim vTitle As String = ""
        Dim vRNo As Object
        Dim vColor As String

        If fgItem.Row >= 1 Then
            Dim vRow As Integer = fgItem.Row
            vRNo = fgItem.Item(vRow, FGITEM_RNo)
            Dim dr As DialogResult
            dr = ColorDialog1.ShowDialog
            If dr <> Windows.Forms.DialogResult.Cancel Then
                vColor = Color2VB6Str(ColorDialog1.Color)
                ' The item colour is kept in the ImgFile column of both the grid and MENUITEM.
                fgItem.Item(vRow, FGITEM_ImgFile) = vColor
                bmADODB.vSQL = "Update MenuItem Set ImgFile = " & QuotStr(vColor, False)
                bmADODB.vSQL = bmADODB.vSQL & " Where RNo = " & Val(vRNo & "")
                FitsDB.goFC.Execute(bmADODB.vSQL)
                cmdSetColor.BackColor = TransLateColor(vColor, Color.White)
            End If

        End If

L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc("cmdSetColor_Click")
        Resume L0

    End Sub

    Private Sub cmdSetKPType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetKPType.Click
        On Error GoTo L1

        Dim vProgID As String = ""
        Dim vTitle As String = ""
        Dim sSql As String
        Dim vSql As String

        If fgItem.Row >= 1 Then
            Dim vRNo As Integer
            Dim vItemKP, vItemNo, vItemName, vTmp As String
            Dim vNewItemKP As String = ""
            Dim frmC As New frmCombo

            ' The choices are the xxCode rows whose CodeType is 'KPType', sorted by Code. Two
            ' fixed codes, DO and NI, are then added after them at the end of the list.
            vSql = "Select Code, Dscp From xxCode "
            vSql = vSql & " Where CodeType = 'KPType' "
            vSql = vSql & " Order By Code "

            Dim rs As FitsRS = FitsDB.goFC.Execute(vSql)

            With frmC
                .fgCode.Rows = 1
                While Not rs.EOF
                    .fgCode.AddItem(rs("Code") & vbTab & rs("Dscp"))
                    rs.MoveNext()
                End While
                .fgCode.AddItem("DO" & vbTab & "折價項")
                .fgCode.AddItem("NI" & vbTab & "預收代收項")
                ' Cancelling the list skips the update and only moves focus to the KPtype column.
                If .PickList(vNewItemKP) = False Then
                    GoTo L0
                End If
            End With

            vItemKP = vNewItemKP
            vRNo = Val(fgItem.Item(fgItem.Row, FGITEM_RNo))

            bmADODB.vSQL = "UPDATE MENUITEM Set KPtype = " & QuotStr(vItemKP, False)
            bmADODB.vSQL = bmADODB.vSQL & " , UpdDate = " & FitsDB.goFC.GetDateString
            bmADODB.vSQL = bmADODB.vSQL & " WHERE RNo = " & vRNo

            Dim vCtr As Integer

            ' This follows the same update-and-refresh pattern as cmdSetItemType_Click, but no log
            ' entry is written here.
            FitsDB.goFC.Execute(bmADODB.vSQL, vCtr)

            If vCtr > 0 Then
                fgItem.Item(fgItem.Row, FGITEM_KPType) = vItemKP
                Dim dr As FitsRS
                Dim vNewUpdDate As Object
                bmADODB.vSQL = "Select UpdDate From MENUITEM "
                bmADODB.vSQL = bmADODB.vSQL & " WHERE RNo = " & vRNo
                dr = FitsDB.goFC.Execute(bmADODB.vSQL)
                vNewUpdDate = dr("UpdDate")
                fgItem.Item(fgItem.Row, FGITEM_UpdDate) = vNewUpdDate
            End If
        End If

L0:
        On Error Resume Next
        ' Whether or not an update happened, the cursor ends on the KPtype column of the current
        ' item.
        fgItem.Col = FGITEM_KPType
        fgItem.Focus()
        Exit Sub

L1:
        ErrorProc("cmdSetKPType_Click")
        Resume L0

    End Sub


End Class
