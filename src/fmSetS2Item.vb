' Edits the add-on items of one set item: the MENUITEM rows whose TypeNo is at least 2101 and
' whose Remark equals the set item's name passed to ShowForm. ShowForm wraps fgItem in a FitsGrid,
' lets InitForm lay out the columns and build the shared select text, loads and tints the rows,
' then shows the form modally. Each button or cell edit writes its change at once to MENUITEM by
' RNo, stamps UpdDate, and then mirrors the value into the grid. Copy writes the selected rows to
' CopyS2Temp.txt in the application folder, and Paste reads that file back to create new rows for
' the current set. Add, Select and Paste each choose a TypeNo group and an ItemNo in the same way
' before calling MENUITEM.AddNew.
Imports system.IO
Imports C1.Win.C1FlexGrid.Classic
Public Class fmSetS2Item
    Dim mGrid As FitsGrid

    ''' <summary>
    ''' Select text built in InitForm and reused by ShowForm and cmdAddS2. The three empty R1 to R3
    ''' columns pad the result so that its columns line up one for one with the grid's ColNames.
    ''' </summary>
    Dim msSQLMenuItem As String
    ''' <summary>
    ''' Value of the CustItemRemark parameter, trimmed. It holds up to three captions separated by
    ''' "/"; they become the headers of the R1 to R3 columns, and any of those columns without a
    ''' caption stays hidden.
    ''' </summary>
    Dim mvCustItemRemark As String
    'MENUITEM
    Private Const FGMENU_Rno As Integer = 0
    Private Const FGMENU_TypeNo As Integer = 1
    Private Const FGMENU_TypeName As Integer = 2
    Private Const FGMENU_Price1Cap As Integer = 3
    Private Const FGMENU_Price2Cap As Integer = 4
    Private Const FGMENU_Price3Cap As Integer = 5
    Private Const FGMENU_discount As Integer = 6
    Private Const FGMENU_Remark As Integer = 7
    Private Const FGMENU_filedate As Integer = 8
    Private Const FGMENU_upddate As Integer = 9
    'SETITEM
    Private Const FGITEM_RNo As Integer = 0
    Private Const FGITEM_TypeNo As Integer = 1
    Private Const FGITEM_ItemNo As Integer = 2
    Private Const FGITEM_ItemName As Integer = 3
    Private Const FGITEM_Price1 As Integer = 4
    Private Const FGITEM_Price2 As Integer = 5
    Private Const FGITEM_Price3 As Integer = 6
    Private Const FGITEM_KPType As Integer = 7
    Private Const FGITEM_OpenCode As Integer = 8
    Private Const FGITEM_ItemType As Integer = 9
    Private Const FGITEM_Remark As Integer = 10
    Private Const FGITEM_ItemCode As Integer = 11
    Private Const FGITEM_CtrlFlag As Integer = 12
    Private Const FGITEM_AvailTime As Integer = 13
    Private Const FGITEM_AvailQty As Integer = 14
    Private Const FGITEM_ImgFile As Integer = 15
    Private Const FGITEM_R1 As Integer = 16
    Private Const FGITEM_R2 As Integer = 17
    Private Const FGITEM_R3 As Integer = 18
    Private Const FGITEM_FileDate As Integer = 19
    Private Const FGITEM_UpdDate As Integer = 20

    ''' <summary>
    ''' Lowest TypeNo of the add-on groups. The form loads rows at or above this value, and new
    ''' groups are always numbered above it.
    ''' </summary>
    Private Const mcAUTOSET_TYPE As Integer = 2101
    ''' <summary>
    ''' Name of the set item, received from ShowForm. It is the Remark filter for every query here
    ''' and is stamped as Remark on every row this form creates.
    ''' </summary>
    Dim msS1Name As String = ""

    ''' <summary>
    ''' Runs once per ShowForm, after mGrid exists. It only sets the layout, the select text and the
    ''' custom caption columns; it loads no data.
    ''' </summary>
    Private Sub InitForm()
        On Error GoTo ErrorHandler
        Dim vMsg$, vValue$
        Dim I%, vOptions$()
        Dim vPrice1$, vPrice2$, vPrice3$
        Dim vTime As Date
        vMsg = "" : vValue = ""

        msSQLMenuItem = "Select RNO, TypeNo, ItemNo ,ItemName " _
                                        & " , Price1 ,Price2, Price3" _
                                        & " ,KPType, OpenCode, ItemType, ReMark, ItemCode, CtrlFlag, AvailTime " _
                                        & " , AvailQty , ImgFile, '' as R1, '' as R2, '' as R3,  FileDate, UpdDate From MENUITEM "
        ' A missing parameter leaves the custom columns hidden, because an empty mvCustItemRemark
        ' skips the caption block below.
        If goFC.GetParamValue("CustItemRemark", mvCustItemRemark) = False Then
            mvCustItemRemark = ""
        Else
            mvCustItemRemark = Trim(mvCustItemRemark)
        End If
        With mGrid
            ' The leading <, > and ^ of each caption set that column's alignment in the classic
            ' FlexGrid FormatString. There are 21 captions, one for each FGITEM index.
            .FormatString = "序號|>類別|^項次|<品項名稱|>價格1|>原價|>價格3|^部門|^時價|^類別|<備註說明|<代碼|<控制碼|<可點時間|<可售數量|<顏色碼|R1|R2|R3|^建檔日期|^修改日期"
            .ColNames = "RNO|TypeNo|ItemNo|ItemName|Price1|Price2|Price3|KPType|OpenCode|ItemType|Remark|ItemCode|CtrlFlag|AvailTime|AvailQty|ImgFile|R1|R2|R3|FileDate|UPDDate"
            .ExplorerBar = ExplorerBarSettings.flexExSort
            .SelectionMode = SelModeSettings.flexSelectionListBox
            .Editable = EditableSettings.flexEDKbdMouse
            ' Two fixed columns keep RNO and TypeNo out of reach of editing and in view while
            ' scrolling.
            .FixedCols = 2
            ' Only the header row is left here; ShowForm's LoadRecordSet adds the data rows.
            .Rows = 1
            .AutoSize(0, -1)
            .ColWidth("TypeNo") = 50
            .ColWidth("ItemNo") = 45
            .ColWidth("ItemName") = 160
            .ColWidth("UpdDate") = 150
            .ColWidth("ImgFile") = 100
            .ColWidth("ItemCode") = 100

            .ColHidden("RNo") = True
            .ColHidden("Remark") = True
            .ColHidden("Price3") = True
            .ColHidden("OpenCode") = True
            .ColHidden("AvailTime") = True
            .ColHidden("AvailQty") = True
        End With
        ' R1 to R3 start hidden and are shown only when a caption exists for them.
        fgItem.ColHidden(FGITEM_R1) = True
        fgItem.ColHidden(FGITEM_R2) = True
        fgItem.ColHidden(FGITEM_R3) = True
        '------ Custom Remark
        If mvCustItemRemark <> "" Then
            ' Example: "A/B/C" gives UBound 2, so R3 gets caption C, R2 gets B and R1 gets A.
            ' "A/B" gives UBound 1, which fills R1 and R2 only, and any entries after the third
            ' are ignored.
            vOptions = Split(mvCustItemRemark, "/")
            If UBound(vOptions) > 1 Then
                fgItem.Item(0, FGITEM_R3) = vOptions(2)
                fgItem.ColHidden(FGITEM_R3) = False
            End If
            If UBound(vOptions) > 0 Then
                fgItem.Item(0, FGITEM_R2) = vOptions(1)
                fgItem.ColHidden(FGITEM_R2) = False
            End If
            ' A non-empty string always splits into at least one element, so vOptions(0) exists
            ' here.
            fgItem.Item(0, FGITEM_R1) = vOptions(0)
            fgItem.ColHidden(FGITEM_R1) = False
        End If
' Shared exit pattern: the handler reports the error under the given name and then resumes here,
' so the Sub always leaves through this label.
ExitSub:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("InitForm")
        Resume ExitSub
    End Sub


    Private Sub fmSetS2Item_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
    End Sub
    ''' <summary>
    ''' Entry point of the form. mGrid must be created before InitForm, because InitForm configures
    ''' the grid through mGrid.
    ''' </summary>
    Public Sub ShowForm(ByVal psItemName As String, ByVal psTypeNo As String)


        CCenterForm(Me)
        msS1Name = psItemName
        lblTitle.Text = psItemName & "-" & _T("附餐設定")
        mGrid = New FitsGrid(fgItem)
        InitForm()
        '-------------------------
        '-- 顯示項目明細
        '-------------------------
        vSQL = msSQLMenuItem
        ' Loads every group at or above 2101 that belongs to this set, ordered by group, then
        ' control flag, then item number.
        vSQL = vSQL & " Where TypeNo >= " & Val(mcAUTOSET_TYPE)
        vSQL = vSQL & "   and Remark = " & QuotStr(msS1Name)
        vSQL = vSQL & " order by TypeNo, CtrlFlag, itemno"
        Dim rs As FitsRS = goFC.Execute(vSQL)
        mGrid.LoadRecordSet(rs)
        '染色彩
        Dim vImgFIle$
        Dim vColor As System.Drawing.Color
        Dim vItemNo%
        ' An ImgFile value that starts with "&H" is read as a color string and painted as the
        ' background of its own cell, falling back to white if it cannot be translated. Any other
        ' value is shown as plain text.
        For vItemNo = 1 To mGrid.LastRow
            vImgFIle = mGrid.Item(vItemNo, "ImgFile")
            If vImgFIle <> "" Then
                If LeftFS(vImgFIle, 2) = "&H" Then
                    vColor = TransLateColor(vImgFIle, Color.White)
                    fgItem.Cell(CellPropertySettings.flexcpBackColor, vItemNo, FGITEM_ImgFile) = vColor
                End If
            End If
        Next
        ' Sizes the columns from ItemCode through FileDate to their loaded contents.
        Me.fgItem.AutoSize(FGITEM_ItemCode, FGITEM_FileDate)
        ' Blocks until the form closes, so the caller resumes only after editing ends.
        Me.ShowDialog()
    End Sub
    Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
        ' Closing ends the ShowDialog call in ShowForm (Hide would leave the main window disabled under Mono).
        Me.Close()
    End Sub

    ''' <summary>
    ''' Applies one chosen color to every selected row. The color string is stored in ImgFile, which
    ''' ShowForm and AfterRowColChange later read back into cell and button colors.
    ''' </summary>
    Private Sub cmdAutoSetColor_Click(sender As Object, e As EventArgs) Handles cmdAutoSetColor.Click
        On Error GoTo ErrorHandler
        Dim I%, vRow&
        Dim vRNo$
        Dim vValue As String
        Dim vMsg As String
        Dim vColor As String
        vValue = "" : vMsg = ""
        ' A current data row is required, even though the update itself walks the selection.
        If mGrid.Row < 1 Then Exit Sub
        '-------------------------------
        '--
        '-------------------------------
        If ColorDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
            Exit Sub
        End If
        ' The button takes the chosen color at once, as it does for a row change in
        ' AfterRowColChange.
        cmdAutoSetColor.BackColor = ColorDialog1.Color

        ' Stored as a string, because ImgFile is a text column; it is repainted on load only when
        ' it begins with "&H".
        vColor = Color2VB6Str(ColorDialog1.Color)
        '-------------------------------
        '--
        '-------------------------------
        Dim vSetRow As Object = 0, vRowNo As Object = 0
        ' Only rows that are selected in the list-box selection mode are updated; the current row
        ' alone counts only if it is also selected.
        For I = 1 To mGrid.LastRow
            If mGrid.IsSelected(I) = 0 Then
                Continue For
            End If
            vRNo = mGrid.Item(I, "RNO")
            vSQL = "UPDATE MENUITEM Set ImgFile = " & QuotStr(vColor)
            vSQL = vSQL & " , UpdDate = " & goFC.GetDateString
            vSQL = vSQL & " WHERE RNo = " & vRNo
            goFC.Execute(vSQL, vRecAffected)
            DoEvents()
            ' The grid cell and its tint change only when the table reports an affected row, which
            ' keeps the grid in step with MENUITEM.
            If vRecAffected > 0 Then
                mGrid.Item(I, "ImgFile") = vColor
                fgItem.Cell(CellPropertySettings.flexcpBackColor, I, FGITEM_ImgFile) = ColorDialog1.Color
            End If
        Next

ExitSub:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("ProcessName")
        Resume ExitSub
    End Sub

    ''' <summary>
    ''' Sets KPType on the current row only, using a code picked from the KPTYPE entries of xxCODE.
    ''' When xxCODE has no such entries, a fixed list of K1 to K4 is offered instead.
    ''' </summary>
    Private Sub cmdAutoSetKPtype_Click(sender As Object, e As EventArgs) Handles cmdAutoSetKPtype.Click
        On Error GoTo ErrorHandler
        Dim vRows%, I%, vRowNo%
        Dim vValue$
        Dim vItemType$, vPos%
        Dim vOptions$(), sKPTYPE$, cCode$
        vValue = "" : sKPTYPE = ""
        '
        '-- 設定帶入類別
        '
        If mGrid.Row < 1 Then GoTo ExitSub
        Dim frmOP As New frmCombo

        '--------------------------------------
        '-- 從系統碼中 找可以設定在什麼樣的出單機上
        '--------------------------------------
        vSQL = "Select Code, Dscp FROM xxCODE"
        vSQL = vSQL & " WHERE CodeType = 'KPTYPE'"
        vSQL = vSQL & " Order By Code "
        Dim rs As FitsRS = goFC.Execute(vSQL)
        If rs.EOF = False Then
            ' PickRST and PickList return False on cancel, and that leaves the row unchanged.
            If frmOP.PickRST(rs, sKPTYPE) = False Then
                GoTo ExitSub
            End If
        Else
            ' Clears the picker to its header row before adding the four fallback choices, one
            ' code and one caption per tab-separated line.
            frmOP.fgCode.Rows = 1
            frmOP.fgCode.AddItem("K1" & vbTab & _T("K1部門"))
            frmOP.fgCode.AddItem("K2" & vbTab & _T("K2部門"))
            frmOP.fgCode.AddItem("K3" & vbTab & _T("K3部門"))
            frmOP.fgCode.AddItem("K4" & vbTab & _T("K4部門"))
            If Not frmOP.PickList(sKPTYPE) _
            Then GoTo ExitSub
        End If
        '----------------------------------------
        '--- 寫入db
        '----------------------------------------
        vItemType = sKPTYPE
        vRowNo = mGrid.Row
        ' Reads RNo from fgItem's current row, which is the same row as mGrid.Row.
        Dim vRNo As Integer = Convert.ToInt32(ValFS(fgItem.Item(fgItem.Row, "RNo")))
        If vRNo >= 0 Then
            ' From here an error does not jump to the handler. A failed update leaves Err.Number
            ' non-zero, and that keeps the old KPType in the grid.
            On Error Resume Next
            Err.Number = 0
            vSQL = "UPDATE MENUITEM Set KPType = " & QuotStr(vItemType)
            vSQL = vSQL & " , UpdDate = " & goFC.GetDateString
            vSQL = vSQL & " WHERE RNo = " & vRNo
            goFC.Execute(vSQL, vRecAffected)
            If Err.Number = 0 Then
                fgItem.Item(fgItem.Row, "KPType") = vItemType
            End If
        End If
ExitSub:
        On Error Resume Next
        ' Runs on every exit, including cancel, so that focus returns to the KPType column.
        fgItem.Col = mGrid("KPType")
        fgItem.Focus()
        Exit Sub
ErrorHandler:
        ErrorProc("cmdAutoSetKPtype_Click")
        Resume ExitSub
    End Sub

    ''' <summary>
    ''' Stores an automatic add-on quantity in ItemType as "Q" followed by the digit. Example: 3
    ''' stores "Q3", 0 clears ItemType to an empty string, and 12 is refused with a message.
    ''' </summary>
    Private Sub cmdAutoSetQty_Click(sender As Object, e As EventArgs) Handles cmdAutoSetQty.Click
        On Error GoTo ErrorHandler
        Dim I&, vRNo%
        Dim vQty%, vResult$
        Dim vValue$
        Dim vRow%, vAvailQty$
        vValue = ""
        ' Needs at least one data row and a current row before the keypad opens.
        If mGrid.Rows <= 1 Then Exit Sub
        vRow = mGrid.Row
        If vRow < 1 Then Exit Sub

        vRNo = mGrid.Item(vRow, "RNO")
        vResult = ""
        ' ShowInput returns False on cancel, and nothing is written then.
        If frmNumKey.ShowInput(vResult) = False Then
            Exit Sub
        End If
        vQty = Convert.ToInt32(ValFS(vResult))
        ' The limit of 9 keeps the stored value at two characters, within the three-character
        ' limit that ValidateEdit applies to ItemType.
        If vQty > 9 Then
            vValue = _T("附餐帶入數量最多設9個")
            frmSure.ShowMsg(vValue, App.Title, False)
            Exit Sub
        End If
        vValue = ""
        If vQty <> 0 Then vValue = "Q" & vQty
        '----------------------
        '-- 寫入db
        '----------------------
        vSQL = "UPDATE MENUITEM Set ItemType = " & QuotStr(vValue)
        vSQL = vSQL & " , UpdDate = " & goFC.GetDateString
        vSQL = vSQL & " WHERE RNo = " & vRNo
        goFC.Execute(vSQL)

        '----------------------
        '-- 更新畫面
        '----------------------
        mGrid.Item(vRow, "ItemType") = vValue
ExitSub:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("ProcessName")
        Resume ExitSub
    End Sub

    ''' <summary>
    ''' Writes the selected rows to a temporary text file, one comma-joined line per row, for
    ''' cmdPasteS2 to read back. The field order written here, ItemNo, ItemName, Price1, Price2,
    ''' Price3, KPType, ItemType, ItemCode, CtrlFlag and ImgFile, is the order of the indexes 0 to 9
    ''' that the paste reads.
    ''' </summary>
    Private Sub cmdCopyS2_Click(sender As Object, e As EventArgs) Handles cmdCopyS2.Click
        On Error GoTo ErrorHandler
        Dim vMsg$ = ""
        Dim vVbtf As String = ""
        Dim I%
        If fgItem.SelectedRows < 1 Then
            vMsg = _T("請先選擇品項")
            frmMsg.ShowMsg(vMsg)
            GoTo ExitSub
        End If
        Dim sFile$
        Dim vStr$
        Dim vCntr% = 0
        sFile = App.Path & "\CopyS2Temp.txt"
        ' The old file is removed first because WriteText is called once per row into the same
        ' file; a later paste then reads only this copy's rows.
        If FileExists(sFile) Then
            Kill(sFile)
            DoEvents()
        End If
        ' The form stays disabled while writing; the ExitSub path enables it again on both normal
        ' and error exits.
        Me.Enabled = False
        For I = 1 To mGrid.LastRow
            If mGrid.IsSelected(I) = 0 Then
                Continue For
            End If
            vCntr = vCntr + 1
            vVbtf = mGrid.Item(I, "ItemNo") _
                & "," & mGrid.Item(I, "ItemName") _
                    & "," & mGrid.Item(I, "Price1") _
                    & "," & mGrid.Item(I, "Price2") _
                    & "," & mGrid.Item(I, "Price3") _
                    & "," & mGrid.Item(I, "KPType") _
                    & "," & mGrid.Item(I, "ItemType") _
                    & "," & mGrid.Item(I, "ItemCode") _
                    & "," & mGrid.Item(I, "CtrlFlag") _
                    & "," & mGrid.Item(I, "ImgFile")
            WriteText(vVbtf, sFile)
        Next
        DisplblMsg(lblMsg, _T("複製附餐品項數:") & vCntr)

ExitSub:
        On Error Resume Next
        Me.Enabled = True
        Exit Sub
ErrorHandler:
        ErrorProc("cmdCopyS2_Click")
        Resume ExitSub
    End Sub
    ''' <summary>
    ''' Creates new rows for the current set from the lines in CopyS2Temp.txt. Each name gets a
    ''' typed prefix, or a suffix when the text starts with "&gt;". Example: "L" turns copied "Tea"
    ''' into "LTea", and "&gt;L" turns it into "TeaL". The paste stops at the first name that
    ''' already appears in the grid, and rows added before it stay in the table and in the grid.
    ''' </summary>
    Private Sub cmdPasteS2_Click(sender As Object, e As EventArgs) Handles cmdPasteS2.Click
        On Error GoTo ErrorHandler
        Dim vMsg$ = ""
        Dim vVbtf As String = ""
        Dim I%
        Dim vLine$, vMenuName$, sFile$
        Dim vOptions As String()
        sFile = App.Path & "\CopyS2Temp.txt"
        If FileExists(sFile) = False Then
            vMsg = _T("請先複製附餐項目")
            DisplblMsg(lblMsg, vMsg)
            GoTo ExitSub
        End If
        vMsg = "請輸入" & vbCrLf _
                & "附加在項目名稱前的文字" & vbCrLf _
                & "(如果第一碼是>, 就附加在項目名稱後)"
        ' An empty answer, also returned when the box is cancelled, leaves the copied names as
        ' they are, so pasting into the set they came from stops at the duplicate check.
        vMenuName = InputBox(vMsg)
        Dim oS2 As New MENUITEM
        '
        '--- pick TypeNo
        '
        Dim J%, vNextItemNo%
        ' Group choice: the highest TypeNo in the grid when it is above 2101. Example: rows in
        ' 10003 and 10005 give 10005. With no such row, the highest TypeNo in the table above 2101
        ' plus one is used, so 10007 gives 10008. An empty table gives 20001 when gAPID is "BHQ"
        ' and 10001 otherwise.
        Dim vTypeNo As Integer
        vTypeNo = mcAUTOSET_TYPE
        If mGrid.Rows > 1 Then
            For I = 1 To mGrid.Rows - 1
                J = Val(mGrid.Item(I, "TypeNo"))
                If J > vTypeNo Then
                    vTypeNo = J
                End If
            Next
        End If
        If vTypeNo = mcAUTOSET_TYPE Then
            vSQL = "select Distinct TypeNo from MenuItem " _
                        & " WHERE TypeNo > " & mcAUTOSET_TYPE _
                        & " Order By TypeNo Desc "
            Dim rs1 As FitsRS = goFC.Execute(vSQL)
            If rs1.EOF Then
                If gAPID = "BHQ" Then
                    vTypeNo = 20001
                Else
                    vTypeNo = 10001
                End If
            Else
                vTypeNo = Val(rs1.Item("TypeNo") & "") + 1
            End If
        End If
        '
        '--- 取群組內 剩餘的項次號碼
        '
        goFC.SQL = " select ItemNo " _
                & " from menuitem " _
                & " WHERE TypeNo = " & vTypeNo _
                & "   and Remark = " & QuotStr(msS1Name) _
                & " Order By ItemNo Desc "
        Dim rs As FitsRS = goFC.Execute()
        vNextItemNo = 1
        If rs.EOF = False Then
            vNextItemNo = Val(rs.Item("ItemNo") & "") + 1
        End If
        rs.Close()
        Me.Enabled = False
        Dim reader As StreamReader
        ' Read with the system default encoding, which matches the encoding WriteText uses when
        ' the names contain non-ASCII text.
        reader = New StreamReader(sFile, System.Text.Encoding.Default)
        Do While Not reader.EndOfStream
            vLine = reader.ReadLine()
            ' Fields are taken by position, as written by cmdCopyS2. A comma inside a copied value
            ' would shift every later field.
            vOptions = Split(vLine, ",")
            oS2.ItemName = vOptions(1)
            If LeftFS(vMenuName, 1) = ">" Then
                oS2.ItemName = oS2.ItemName & Mid(vMenuName, 2)
            Else
                oS2.ItemName = vMenuName & oS2.ItemName
            End If
            ' Pasted rows take the group's next free numbers, not the copied ones.
            oS2.ItemNo = vNextItemNo
            oS2.Remark = msS1Name
            oS2.TypeNo = vTypeNo
            ' Pasted rows are always marked with OpenCode "N", whatever the source row had.
            oS2.OpenCode = "N"
            oS2.ItemType = vOptions(6)
            oS2.KPtype = vOptions(5)
            oS2.Price1 = Val(vOptions(2))
            oS2.Price2 = Val(vOptions(3))
            oS2.Price3 = Val(vOptions(4))
            oS2.ItemCode = vOptions(7)
            oS2.CtrlFlag = vOptions(8)
            If UBound(vOptions) > 7 Then
                oS2.ImgFile = vOptions(9)
            End If

            ' The duplicate test compares the final name, prefix or suffix included, against the
            ' ItemName column from row 1 down.
            If mGrid.FindRow(oS2.ItemName, 1, "ItemName") > 0 Then
                vMsg = _T("品名重複") & ":" & oS2.ItemName
                frmSure.ShowMsg(vMsg, App.Title, False)
                GoTo ExitSub
            End If
            ' A failed insert stops the paste. On success AddNew leaves the new RNo in oS2, and
            ' that RNo is used next to fetch the stored row.
            If oS2.AddNew(goFC) = False Then
                GoTo ExitSub
            End If
            goFC.SQL = "select * from menuitem " _
                & " Where RNo = " & oS2.RNo
            Dim rs2 As FitsRS = goFC.Execute()
            ' The inserted row is read back from the table rather than built from oS2, so the grid
            ' shows the values and dates as stored.
            mGrid.AddRow()
            mGrid.LoadRowByRecordSet(rs2, mGrid.LastRow)
            vNextItemNo = vNextItemNo + 1
        Loop
        vMsg = _T("已複製")
        DisplblMsg(lblMsg, vMsg)
ExitSub:
        On Error Resume Next
        ' Resume Next absorbs the error from Close on the exits taken before the reader was
        ' opened.
        reader.Close()
        Me.Enabled = True
        Exit Sub
ErrorHandler:
        ErrorProc("cmdPasteS2_Click")
        Resume ExitSub
    End Sub


    ''' <summary>
    ''' Copies the current cell's value into the same column of every row below it. Example: Price2
    ''' on row 3 of 8 is written to rows 4 to 8. Only columns 4 to 15, Price1 through ImgFile, are
    ''' accepted, and each of them has a case below.
    ''' </summary>
    Private Sub cmdCopyDown_Click(sender As Object, e As EventArgs) Handles cmdCopyDown.Click
        On Error GoTo ErrorHandler
        Dim vMsg$ = ""
        Dim vVbtf As String = ""
        Dim I%, vRno%, vTarget$
        Dim vValue$, vUpdDate$
        Dim rs As FitsRS
        If mGrid.Rows <= 1 Then GoTo ExitSub
        '
        '-- 行值檢查
        '
        If mGrid.Row < 1 Then
            vMsg = _T("請選擇一個品項")
            frmMsg.ShowMsg(vMsg, App.Title, "N")
            GoTo ExitSub
        ElseIf mGrid.Col < 4 Or mGrid.Col > FGITEM_ImgFile Then
            vMsg = _T("此欄位不可複製")
            frmMsg.ShowMsg(vMsg, "", False)
            GoTo ExitSub
        End If
        '
        '--複製目標
        '
        vTarget = mGrid.Item(mGrid.Row, mGrid.Col)
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        For I = mGrid.Row + 1 To mGrid.LastRow
            vRno = Val(mGrid.Item(I, "RNO"))
            vSQL = "UPDATE MENUITEM Set "
            '--
            '-- 複製到
            '--
            Select Case UCase(mGrid.ColumnName(mGrid.Col))
                Case "PRICE1"
                    vSQL = vSQL & " Price1 = " & Val(vTarget)
                Case "PRICE2"
                    vSQL = vSQL & " Price2 = " & Val(vTarget)
                Case "PRICE3"
                    vSQL = vSQL & " Price3 = " & Val(vTarget)
                Case "KPTYPE"
                    vSQL = vSQL & " KPType = " & QuotStr(vTarget)
                Case "OPENCODE"
                    vSQL = vSQL & " OpenCode = " & QuotStr(vTarget)
                Case "ITEMTYPE"
                    vSQL = vSQL & " ItemType = " & QuotStr(vTarget)
                Case "REMARK"
                    vSQL = vSQL & " Remark = " & QuotStr(vTarget)
                Case "ITEMCODE"
                    vSQL = vSQL & " ItemCode = " & QuotStr(vTarget)
                Case "CTRLFLAG"
                    vSQL = vSQL & " CtrlFlag = " & QuotStr(vTarget)
                Case "AVAILTIME"
                    vSQL = vSQL & " AvailTime = " & QuotStr(vTarget)
                Case "AVAILQTY"
                    vSQL = vSQL & " AvailQty = " & Val(vTarget)
                Case "IMGFILE"
                    vSQL = vSQL & " ImgFile = " & QuotStr(vTarget)
            End Select
            vSQL = vSQL & " , UpdDate = " & goFC.GetDateString
            vSQL = vSQL & " WHERE RNo = " & vRno
            goFC.Execute(vSQL, vRecAffected)
            ' The grid is updated whatever vRecAffected reports.
            mGrid.Item(I, mGrid.Col) = vTarget
            '--更新修改日
            vSQL = "Select UpdDate From MENUITEM "
            vSQL = vSQL & " WHERE RNo = " & vRno
            rs = goFC.Execute(vSQL)
            vUpdDate = rs.Item("UpdDate") & ""
            If vUpdDate <> "" Then
                vUpdDate = FormatFS(vUpdDate, gCalendar & " HH:mm:ss")
            End If
            mGrid.Item(I, "UPDDate") = vUpdDate
        Next
ExitSub:
        On Error Resume Next
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Exit Sub
ErrorHandler:
        ErrorProc("cmdCopyDown_Click")
        Resume ExitSub
    End Sub

    ''' <summary>
    ''' Toggles a leading "-" on the current row's KPType. Example: "K1" becomes "-K1", "-K1"
    ''' becomes "K1", and an empty value becomes "-".
    ''' </summary>
    Private Sub cmdS2KPtype_Click(sender As Object, e As EventArgs) Handles cmdS2KPtype.Click
        On Error GoTo ErrorHandler
        Dim vMsg$ = ""
        Dim vVbtf As String = ""
        Dim I%, vRowNo%
        Dim vRNo%
        Dim vValue$
        Dim vItemType$, vPos%

        vValue = ""
        If mGrid.Row < 1 Then Exit Sub
        Dim sKPTYPE$, vOptions$()
        vRowNo = 0

        vRNo = Convert.ToInt32(ValFS(mGrid.Item(mGrid.Row, "RNo")))
        If vRNo >= 0 Then
            sKPTYPE = mGrid.Item(mGrid.Row, "KPType")
            If LeftFS(sKPTYPE, 1) = "-" Then
                sKPTYPE = Mid(sKPTYPE, 2)
            Else
                sKPTYPE = "-" & sKPTYPE
            End If
            '----------------------------------------
            '--- 寫入db
            '----------------------------------------
            On Error Resume Next
            Err.Number = 0
            vSQL = "UPDATE MENUITEM Set KPType = " & QuotStr(sKPTYPE)
            vSQL = vSQL & " , UpdDate = " & goFC.GetDateString
            vSQL = vSQL & " WHERE RNo = " & vRNo
            goFC.Execute(vSQL, vRowNo)
            If Err.Number = 0 Then
                mGrid.Item(mGrid.Row, "KPType") = sKPTYPE
            End If
        End If
ExitSub:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("cmdS2KPtype_Click")
        Resume ExitSub
    End Sub

    ''' <summary>
    ''' Renumbers the selected rows in grid order into a run that starts at the first selected row's
    ''' ItemNo. Example: selected ItemNos 5, 9 and 2 become 5, 6 and 7. The first row is never
    ''' written; when its ItemNo is below 1 the run starts at 1 and that row keeps its own number.
    ''' </summary>
    Private Sub cmdSortSetItems_Click(sender As Object, e As EventArgs) Handles cmdSortSetItems.Click
        On Error GoTo ErrorHandler
        Dim vMsg$ = ""
        Dim vVbtf As String = ""
        Dim I%, vRNo$
        Dim vValue$
        Dim vBaseItem%, vSetItemNo%
        vValue = ""

        vBaseItem = 0 '第一筆序號
        vSetItemNo = 0 '第幾筆序號
        For I = 1 To mGrid.LastRow

            If mGrid.IsSelected(I) = 0 Then
                Continue For
            End If

            vSetItemNo = vSetItemNo + 1
            ' The first selected row only fixes the base number, and the later rows take base plus
            ' their position minus one.
            If vSetItemNo = 1 Then
                vBaseItem = Convert.ToInt32(ValFS(mGrid.Item(I, "ItemNo")))
                If vBaseItem < 1 Then vBaseItem = 1
                Continue For
            End If

            vRNo = mGrid.Item(I, "RNo")
            Dim vNewItemNo As Integer = vBaseItem + vSetItemNo - 1
            vSQL = "UPDATE MENUITEM Set ItemNo = " & vNewItemNo
            vSQL = vSQL & " , UpdDate = " & goFC.GetDateString
            vSQL = vSQL & " WHERE RNo = " & vRNo
            goFC.Execute(vSQL, vRecAffected)
            DoEvents()
            mGrid.Item(I, "ItemNo") = vNewItemNo
        Next

ExitSub:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("cmdSortSetItems_Click")
        Resume ExitSub
    End Sub

    ''' <summary>
    ''' Adds the items picked in fmMenuDisp as add-ons of this set. Each one copies the source's
    ''' code, name, KPtype and color, and gets zero prices, ItemType "Q1" and OpenCode "N". The grid
    ''' is then reloaded from the table.
    ''' </summary>
    Private Sub cmdSelectS2_Click(sender As Object, e As EventArgs) Handles cmdSelectS2.Click
        On Error GoTo ErrorHandler
        Dim vMsg$ = ""
        Dim vVbtf As String = ""
        Dim vTypeNo%, vItemNo%
        Dim I%, vRowEnd%, vRows%, vTypeCode$, vItemNm$
        Dim vRNo&
        Dim vValue$
        Dim rs As FitsRS = Nothing
        '------------------------------------
        '-- 取回品項資料
        '------------------------------------
        vValue = ""
        ' SelectItem returns False when nothing was chosen, and then no rows are added.
        If fmMenuDisp.SelectItem() = False Then Exit Sub
        '
        '--- pick TypeNo
        '
        Dim oItem As New MENUITEM
        Dim j%, sPrcFlag$
        '
        '-- 存放新增品項
        '
        vTypeNo = mcAUTOSET_TYPE
        If mGrid.Rows > 1 Then
            For I = 1 To mGrid.LastRow
                j = Convert.ToInt32(ValFS(mGrid.Item(I, "TypeNo")))
                If j > vTypeNo Then
                    vTypeNo = j
                End If
            Next
        End If
        If vTypeNo = mcAUTOSET_TYPE Then
            goFC.SQL = "select Distinct TypeNo from MenuItem " _
                        & " WHERE TypeNo > " & mcAUTOSET_TYPE _
                        & " Order By TypeNo Desc "
            rs = goFC.Execute()
            vTypeNo = 10001
            If rs.EOF = False Then
                vTypeNo = ValFS(rs.Item("TypeNo") & "") + 1
            End If
        End If
        '
        '--- 取群組內 剩餘的項次號碼
        '
        vRows = mGrid.Rows
        If vRows < 1 Then vRows = 1

        With fmMenuDisp.fgList
            For j = 1 To .Rows - 1
                If .IsSelected(j) Then
                    ' Columns 0 and 2 of the picker hold the source TypeNo and ItemName, and
                    ' together they find the source MENUITEM row.
                    vTypeCode = .Item(j, 0)
                    vItemNm = .Item(j, 2)
                    '
                    '-- 取項目內容
                    '
                    goFC.SQL = "select * from menuitem " _
                        & "  Where typeno = " & vTypeCode _
                        & "   and itemname = " & QuotStr(vItemNm)
                    rs = goFC.Execute()
                    If rs.EOF Then Continue For

                    oItem.ItemCode = rs.Item("ItemCode") & ""
                    oItem.ItemName = rs.Item("ItemName") & ""
                    oItem.KPtype = rs.Item("KPtype") & ""
                    oItem.ImgFile = rs.Item("ImgFile") & ""
                    '
                    oItem.ItemNo = vRows
                    oItem.Remark = msS1Name
                    oItem.TypeNo = vTypeNo
                    oItem.OpenCode = "N"
                    oItem.ItemType = "Q1"
                    oItem.CtrlFlag = ""
                    oItem.AvailTime = ""
                    oItem.Price1 = 0
                    oItem.Price2 = 0
                    oItem.Price3 = 0
                    ' A failed insert skips that pick without using up its item number.
                    If oItem.AddNew(goFC) = False Then
                        Continue For
                    End If
                    vRows = vRows + 1
                End If
            Next
        End With

        ' A full reload shows the new rows in TypeNo and ItemNo order.
        goFC.SQL = "Select * from menuitem " _
            & " Where TypeNo >= " & Val(mcAUTOSET_TYPE) _
            & "   and Remark = " & QuotStr(msS1Name) _
            & " order by TypeNo, itemno"
        rs = goFC.Execute()
        mGrid.LoadRecordSet(rs)
ExitSub:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("cmdSelectS2_Click")
        Resume ExitSub
    End Sub

    ''' <summary>
    ''' Deletes the selected rows from MENUITEM and from the grid after a confirmation that shows
    ''' the count. The current row is then restored to its old index, or to the last row when fewer
    ''' rows remain.
    ''' </summary>
    Private Sub cmdDelS2_Click(sender As Object, e As EventArgs) Handles cmdDelS2.Click
        On Error GoTo ErrorHandler
        Dim vMsg$ = ""
        Dim vVbtf As String = ""
        Dim I%, vRowNo%, vRow%, vRows%
        Dim vValue$

        vRowNo = fgItem.Row
        If mGrid.Row < 1 Then GoTo ExitSub

        If fgItem.SelectedRows < 1 Then
            vMsg = _T("請先選擇品項")
            frmMsg.ShowMsg(vMsg, "", False)
            GoTo ExitSub
        End If
        vRows = mGrid.SelectedRows
        bmBase.vMsg = "共選取" & vRows & "個項目" & vbCrLf
        bmBase.vMsg = bmBase.vMsg & "確定要刪除嗎?"
        If frmSure.ShowMsg(bmBase.vMsg, "", True) = False Then GoTo ExitSub
        vRow = 0
        ' Walks upward so that RemoveItem never shifts a row the loop has not reached yet.
        For I = fgItem.Rows - 1 To 1 Step -1
            If fgItem.IsSelected(I) Then
                vValue = fgItem.Item(I, FGITEM_RNo)
                ' A row with an empty RNo is removed from the grid only, because there is no table
                ' row to delete.
                If vValue <> "" Then
                    vSQL = "Delete From MenuItem Where RNo = " & vValue
                    goFC.Execute(vSQL)
                End If
                fgItem.RemoveItem(I)
                vRow = vRow + 1
            End If
        Next
        ' Resetting to row 0 first lets the following assignment raise a row change even when the
        ' index is unchanged.
        fgItem.Row = 0
        If vRowNo > fgItem.Rows - 1 Then
            fgItem.Row = fgItem.Rows - 1
        Else
            fgItem.Row = vRowNo
        End If

ExitSub:
        On Error Resume Next
        fgItem.Focus()
        Exit Sub
ErrorHandler:
        ErrorProc("cmdDelS2")
        Resume ExitSub
    End Sub

    ''' <summary>
    ''' Inserts one placeholder add-on row with a numbered name, Price2 of 0.01 and KPtype "K". It
    ''' then appends a grid row and fills it from the table by the new RNo. Example: a highest
    ''' ItemNo of 6 gives item 7, named with the suffix -7.
    ''' </summary>
    Private Sub cmdAddS2_Click(sender As Object, e As EventArgs) Handles cmdAddS2.Click
        On Error GoTo ErrorHandler
        Dim I%, vRowNo%
        Dim vMsg$, vValue$, vTypeCode$
        Dim rs As FitsRS = Nothing
        vMsg = "" : vValue = ""
        Dim oItem As New MENUITEM
        vRowNo = 0 : I = 0
        vRowNo = fgItem.Row
        '
        '--- pick TypeNo
        '
        Dim vTypeNo As Integer = mcAUTOSET_TYPE

        If mGrid.Rows > 1 Then
            For I = 1 To mGrid.LastRow
                vTypeCode = ValFS(mGrid.Item(I, "TypeNo"))
                If vTypeCode > vTypeNo Then
                    vTypeNo = vTypeCode
                End If
            Next
        End If
        If vTypeNo = mcAUTOSET_TYPE Then
            goFC.SQL = "select Distinct TypeNo from MenuItem " _
                        & " WHERE TypeNo > " & mcAUTOSET_TYPE _
                        & " Order By TypeNo Desc "
            rs = goFC.Execute()
            If rs.EOF Then
                If gAPID = "BHQ" Then
                    vTypeNo = 20001
                Else
                    vTypeNo = 10001
                End If
            Else
                vTypeNo = ValFS(rs.Item("TypeNo") & "") + 1
            End If
        End If
        '
        '--- 取群組內 剩餘的項次號碼
        '
        goFC.SQL = " select ItemNo " _
                & " from menuitem " _
                & " WHERE TypeNo = " & vTypeNo _
                & "   and Remark = " & QuotStr(msS1Name) _
                & " Order By ItemNo Desc "
        rs = goFC.Execute()
        vRowNo = 1
        If rs.EOF = False Then
            vRowNo = Val(rs.Item("ItemNo") & "") + 1
        End If
        rs.Close()
        With oItem
            .ItemName = "附餐品項-" & vRowNo
            .ItemNo = vRowNo
            .Remark = msS1Name
            .TypeNo = vTypeNo
            .OpenCode = "N"
            .ItemType = ""
            .KPtype = "K"
            .CtrlFlag = ""
            .Price2 = 0.01D
            If .AddNew(goFC) = False Then GoTo ExitSub
        End With
        ' A blank row is appended and made current so that FGLoadRow can fill it from the inserted
        ' record.
        fgItem.AddItem("00" & vbTab)
        fgItem.Row = fgItem.Rows - 1
        vSQL = msSQLMenuItem & "  Where RNo = " & oItem.RNo
        GridFunc.FGLoadRow(fgItem, vSQL)

ExitSub:
        On Error Resume Next
        ' Scrolls the new current row to the top, and also runs when the insert failed.
        mGrid.TopRow = mGrid.Row
        fgItem.Focus()
        Exit Sub
ErrorHandler:
        ErrorProc("cmdAddS2")
        Resume ExitSub
    End Sub

    ''' <summary>
    ''' Blocks editing of RNo and of both date columns, which change only through the table; TypeNo
    ''' is already fixed through FixedCols.
    ''' </summary>
    Private Sub fgSetitems_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgItem.BeforeEdit
        On Error GoTo ErrorHandler
        Select Case mGrid.ColumnName(e.Col).ToLower()
            Case "filedate", "upddate", "rno"
                e.Cancel = True
        End Select
ExitSub:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("ProcessName")
        Resume ExitSub
    End Sub

    ''' <summary>
    ''' F1 sends Ctrl+Space to the grid, and Enter moves to the next cell through Tab. Ctrl+N
    ''' renumbers the selected rows in the same way as cmdSortSetItems, using column 2 for ItemNo
    ''' and column 0 for RNo, and stamping UpdDate from gGetDate.
    ''' </summary>
    Private Sub fgSetitems_KeyDown(sender As Object, e As KeyEventArgs) Handles fgItem.KeyDown
        On Error GoTo ErrorHandler
        Select Case e.KeyCode
            Case Keys.F1
                SendKeys.Send("^ ")
                Exit Sub
            Case Keys.Enter, Keys.Return
                SendKeys.Send("{TAB}")
                Exit Sub
            Case Keys.N
                If e.Control Then
                    Dim vBaseItem, vSetItemNo, vItemNo, vRNo
                    Dim I
                    vBaseItem = 0 '第一筆序號
                    vSetItemNo = 0 '第幾筆序號
                    For I = 1 To fgItem.Rows - 1
                        If mGrid.IsSelected(I) = 0 Then
                            Continue For
                        End If

                        vSetItemNo = vSetItemNo + 1
                        If vSetItemNo = 1 Then
                            vBaseItem = Val(mGrid.Item(I, 2))
                            If vBaseItem < 1 Then vBaseItem = 1
                        Else
                            vRNo = mGrid.Item(I, 0)
                            vItemNo = Val(vBaseItem + vSetItemNo - 1)
                            bmADODB.vSQL = "UPDATE MENUITEM Set ItemNo = " & vItemNo
                            bmADODB.vSQL = bmADODB.vSQL & " , UpdDate = " & gGetDate
                            bmADODB.vSQL = bmADODB.vSQL & " WHERE RNo = " & vRNo
                            goFC.Execute(bmADODB.vSQL, bmADODB.vRecAffected)
                            DoEvents()
                            mGrid.Item(I, 2) = vItemNo
                        End If
                    Next
                End If
        End Select

ExitSub:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("ProcessName")
        Resume ExitSub
    End Sub

    ''' <summary>
    ''' Checks each committed cell edit and writes it to MENUITEM by the row's RNo. Setting Cancel
    ''' keeps the editor open with the rejected text. After any accepted edit the stored UpdDate is
    ''' read back into the grid, and that includes columns without a case here, whose new values
    ''' stay in the grid only.
    ''' </summary>
    Private Sub mgrid_ValidateEdit(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles fgItem.ValidateEdit
        On Error GoTo ErrorHandler
        Dim vRno$, vSQL$, vNewValue$, vValue$
        Dim rs As FitsRS = Nothing
        vRno = mGrid.Item(eventArgs.Row, "RNo")
        vNewValue = mGrid.EditText
        rs = Nothing : vValue = ""
        Select Case mGrid.ColumnName(eventArgs.Col).ToLower()
            ' TypeNo has no write of its own; it only reaches the UpdDate refresh at the end.
            Case "typeno"

            Case "itemno"
                If IsNumeric(vNewValue) = False Then
                    vMsg = "請輸入數字.."
                    DisplblMsg(lblMsg, vMsg)
                    eventArgs.Cancel = True
                    Exit Sub
                Else
                    goFC.SQL = "UPDATE MENUITEM Set ItemNo = " & QuotStr(vNewValue)
                    goFC.SQL = goFC.SQL & " , UpdDate = " & goFC.GetDateString
                    goFC.SQL = goFC.SQL & " WHERE RNo = " & vRno
                    goFC.Execute()
                End If

            ' Line breaks are refused in three checks, for CR LF, LF alone and CR alone. The
            ' update then runs under Resume Next, so a failing write, which the message links to a
            ' duplicate name in the same category, cancels the edit.
            Case "itemname"
                On Error Resume Next
                Dim vPos%
                vPos = InStr(1, vNewValue, vbCrLf) : If vPos >= 1 Then
                    vMsg = "品項名稱內有跳行碼. 請檢查"
                    frmSure.ShowMsg(vMsg, "", "N")
                    eventArgs.Cancel = True
                    Exit Sub
                End If
                vPos = InStr(1, vNewValue, vbLf) : If vPos >= 1 Then
                    vMsg = "品項名稱內有跳行碼. 請檢查"
                    frmSure.ShowMsg(vMsg, "", "N")
                    eventArgs.Cancel = True
                    Exit Sub
                End If
                vPos = InStr(1, vNewValue, vbCr) : If vPos >= 1 Then
                    vMsg = "品項名稱內有跳行碼. 請檢查"
                    frmSure.ShowMsg(vMsg, "", "N")
                    eventArgs.Cancel = True
                    Exit Sub
                End If
                goFC.SQL = "UPDATE MENUITEM Set ItemName = " & QuotStr(vNewValue)
                goFC.SQL = goFC.SQL & " , UpdDate = " & goFC.GetDateString
                goFC.SQL = goFC.SQL & " WHERE RNo = " & vRno
                goFC.Execute()
                If Err.Number <> 0 Then
                    vMsg = "同類別內不能有相同名稱的項目, 請再試一次"
                    MsgBox(vMsg, MsgBoxStyle.Exclamation)
                    eventArgs.Cancel = True
                    Exit Sub
                End If
                ' Restores the normal handler for the remaining code after the ItemName update.
                On Error GoTo ErrorHandler
            Case "price1"
                If IsNumeric(vNewValue) = False Then
                    vMsg = "請輸入正確數字.."
                    DisplblMsg(lblMsg, vMsg)
                    eventArgs.Cancel = True
                    Exit Sub
                End If
                goFC.SQL = "UPDATE MENUITEM Set Price1 = " & ValFS(vNewValue)
                goFC.SQL = goFC.SQL & " , UpdDate = " & goFC.GetDateString
                goFC.SQL = goFC.SQL & " WHERE RNo = " & vRno
                goFC.Execute()
            Case "price2"
                If IsNumeric(vNewValue) = False Then
                    vMsg = "請輸入正確數字.."
                    DisplblMsg(lblMsg, vMsg)
                    eventArgs.Cancel = True
                    Exit Sub
                End If
                goFC.SQL = "UPDATE MENUITEM Set Price2 = " & Val(vNewValue)
                goFC.SQL = goFC.SQL & " , UpdDate = " & goFC.GetDateString
                goFC.SQL = goFC.SQL & " WHERE RNo = " & vRno
                goFC.Execute()
            Case "price3"
                If IsNumeric(vNewValue) = False Then
                    vMsg = "請輸入金額數字.."
                    DisplblMsg(lblMsg, vMsg)
                    eventArgs.Cancel = True
                    Exit Sub
                End If
                goFC.SQL = "UPDATE MENUITEM Set Price3 = " & Val(vNewValue)
                goFC.SQL = goFC.SQL & " , UpdDate = " & goFC.GetDateString
                goFC.SQL = goFC.SQL & " WHERE RNo = " & vRno
                goFC.Execute()
            Case "kptype"
                Dim I%
                I = InStr(1, vNewValue, vbCrLf) : If I >= 1 Then
                    vMsg = "欄位內有跳行碼. 請檢查"
                    frmSure.ShowMsg(vMsg, "", "N")
                    eventArgs.Cancel = True
                    Exit Sub
                End If
                I = InStr(1, vNewValue, vbLf) : If I >= 1 Then
                    vMsg = "欄位內有跳行碼. 請檢查"
                    frmSure.ShowMsg(vMsg, "", "N")
                    eventArgs.Cancel = True
                    Exit Sub
                End If
                I = InStr(1, vNewValue, vbCr) : If I >= 1 Then
                    vMsg = "欄位內有跳行碼. 請檢查"
                    frmSure.ShowMsg(vMsg, "", "N")
                    eventArgs.Cancel = True
                    Exit Sub
                End If
                ' The uppercased value is written back to EditText, so the cell shows the same
                ' text that is stored.
                vNewValue = UCase(vNewValue)
                mGrid.EditText = vNewValue
                goFC.SQL = "UPDATE MENUITEM Set KPType = " & QuotStr(vNewValue)
                goFC.SQL = goFC.SQL & " , UpdDate = " & goFC.GetDateString
                goFC.SQL = goFC.SQL & " WHERE RNo = " & vRno
                goFC.Execute()
            Case "itemtype"
                Dim I%
                ' ItemType holds codes of at most three characters, such as "Q3" from
                ' cmdAutoSetQty. "Q10" is accepted and "Q100" is refused, and the editor text is
                ' cleared.
                If vNewValue.Length > 3 Then
                    vMsg = _T("本欄位不能超過3碼. 請檢查")
                    frmMsg.ShowMsg(vMsg)
                    mGrid.EditText = ""
                    eventArgs.Cancel = True
                    Exit Sub
                End If
                I = InStr(1, vNewValue, vbCrLf) : If I >= 1 Then
                    vMsg = "欄位內有跳行碼. 請檢查"
                    frmSure.ShowMsg(vMsg, "", "N")
                    eventArgs.Cancel = True
                    Exit Sub
                End If
                I = InStr(1, vNewValue, vbLf) : If I >= 1 Then
                    vMsg = "欄位內有跳行碼. 請檢查"
                    frmSure.ShowMsg(vMsg, "", "N")
                    eventArgs.Cancel = True
                    Exit Sub
                End If
                I = InStr(1, vNewValue, vbCr) : If I >= 1 Then
                    vMsg = "欄位內有跳行碼. 請檢查"
                    frmSure.ShowMsg(vMsg, "", "N")
                    eventArgs.Cancel = True
                    Exit Sub
                End If
                vNewValue = UCase(vNewValue)
                mGrid.EditText = vNewValue
                If Len(vNewValue) > 3 Then
                    vMsg = "不能超過3碼"
                    DisplblMsg(lblMsg, vMsg)
                    eventArgs.Cancel = True
                    Exit Sub
                Else
                    goFC.SQL = "UPDATE MENUITEM Set ItemType = " & QuotStr(vNewValue)
                    goFC.SQL = goFC.SQL & " , UpdDate = " & goFC.GetDateString
                    goFC.SQL = goFC.SQL & " WHERE RNo = " & vRno
                    goFC.Execute()
                End If
            Case "itemcode"
                Dim I%
                I = InStr(1, vNewValue, vbCrLf) : If I >= 1 Then
                    vMsg = "欄位內有跳行碼. 請檢查"
                    frmSure.ShowMsg(vMsg, "", "N")
                    eventArgs.Cancel = True
                    Exit Sub
                End If
                I = InStr(1, vNewValue, vbLf) : If I >= 1 Then
                    vMsg = "欄位內有跳行碼. 請檢查"
                    frmSure.ShowMsg(vMsg, "", "N")
                    eventArgs.Cancel = True
                    Exit Sub
                End If
                I = InStr(1, vNewValue, vbCr) : If I >= 1 Then
                    vMsg = "欄位內有跳行碼. 請檢查"
                    frmSure.ShowMsg(vMsg, "", "N")
                    eventArgs.Cancel = True
                    Exit Sub
                End If
                goFC.SQL = "UPDATE MENUITEM Set ItemCode = " & QuotStr(vNewValue)
                goFC.SQL = goFC.SQL & " , UpdDate = " & goFC.GetDateString
                goFC.SQL = goFC.SQL & " WHERE RNo = " & vRno
                goFC.Execute()
            Case "imgfile"
                Dim I%
                I = InStr(1, vNewValue, vbCrLf) : If I >= 1 Then
                    vMsg = "欄位內有跳行碼. 請檢查"
                    frmSure.ShowMsg(vMsg, "", "N")
                    eventArgs.Cancel = True
                    Exit Sub
                End If
                I = InStr(1, vNewValue, vbLf) : If I >= 1 Then
                    vMsg = "欄位內有跳行碼. 請檢查"
                    frmSure.ShowMsg(vMsg, "", "N")
                    eventArgs.Cancel = True
                    Exit Sub
                End If
                I = InStr(1, vNewValue, vbCr) : If I >= 1 Then
                    vMsg = "欄位內有跳行碼. 請檢查"
                    frmSure.ShowMsg(vMsg, "", "N")
                    eventArgs.Cancel = True
                    Exit Sub
                End If
                ' Color strings are stored in uppercase, which does not change an "&H" prefix
                ' test.
                vNewValue = UCase(vNewValue)
                mGrid.EditText = vNewValue
                goFC.SQL = "UPDATE MENUITEM Set imgfile = " & QuotStr(vNewValue)
                goFC.SQL = goFC.SQL & " , UpdDate = " & goFC.GetDateString
                goFC.SQL = goFC.SQL & " WHERE RNo = " & vRno
                goFC.Execute()

            Case "ctrlflag"
                Dim I%
                I = InStr(1, vNewValue, vbCrLf) : If I >= 1 Then
                    vMsg = "欄位內有跳行碼. 請檢查"
                    frmSure.ShowMsg(vMsg, "", "N")
                    eventArgs.Cancel = True
                    Exit Sub
                End If
                I = InStr(1, vNewValue, vbLf) : If I >= 1 Then
                    vMsg = "欄位內有跳行碼. 請檢查"
                    frmSure.ShowMsg(vMsg, "", "N")
                    eventArgs.Cancel = True
                    Exit Sub
                End If
                I = InStr(1, vNewValue, vbCr) : If I >= 1 Then
                    vMsg = "欄位內有跳行碼. 請檢查"
                    frmSure.ShowMsg(vMsg, "", "N")
                    eventArgs.Cancel = True
                    Exit Sub
                End If
                mGrid.EditText = vNewValue
                goFC.SQL = "UPDATE MENUITEM Set CtrlFlag = " & QuotStr(vNewValue)
                goFC.SQL = goFC.SQL & " , UpdDate = " & goFC.GetDateString
                goFC.SQL = goFC.SQL & " WHERE RNo = " & vRno
                goFC.Execute()

        End Select
        '更新修改日
        goFC.SQL = "Select UpdDate From MENUITEM " _
                & " WHERE RNo = " & vRno
        rs = goFC.Execute()
        vValue = rs.Item("UpdDate")
        mGrid.Item(eventArgs.Row, "UpdDate") = vValue
ExitSub:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("ProcessName")
        Resume ExitSub
    End Sub

    ''' <summary>
    ''' When the current row changes, the color button shows that row's ImgFile color, or the form's
    ''' background color when the value is not an "&amp;H" color string.
    ''' </summary>
    Private Sub fgSetitems_AfterRowColChange(ByVal eventSender As System.Object, ByVal eventArgs As C1.Win.C1FlexGrid.RangeEventArgs) Handles fgItem.AfterRowColChange
        On Error GoTo ErrorHandler
        Dim vMsg$ = ""
        Dim vValue As String = ""
        Dim vColor As System.Drawing.Color
        Dim vImgFIle$
        If eventArgs.NewRange.r1 <> eventArgs.OldRange.r1 Then
            vImgFIle = mGrid.Item(eventArgs.NewRange.r1, "ImgFile")
            If vImgFIle <> "" AndAlso LeftFS(vImgFIle, 2) = "&H" Then
                vColor = TransLateColor(vImgFIle, Color.White)
            Else
                vColor = Me.BackColor
            End If
            cmdAutoSetColor.BackColor = vColor
        End If
ExitSub:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("ProcessName")
        Resume ExitSub
    End Sub

    Private Sub fgSetitems_Click(sender As Object, e As EventArgs) Handles fgItem.Click

    End Sub

End Class
