' Sets up the menu maintenance form. initForm builds the SQL, headers and column rules for the
' menu-type, item, note, stop-sale and auto-note grids, then reads the CustItemRemark, CalcPromo
' and Win10ConvJP parameters and locks editing by customer edition. The item grid's three extra
' columns R1 to R3 are selected as empty literals and take their headers from CustItemRemark.
' SplitItemRemark then fills them for each row from the slash-separated Remark cell. ShowForm sets
' msMODE before the modal display, and cmdExit reads that mode to decide between hiding and ending
' the program.
Imports C1.Win.C1Command
Imports C1.Win.C1FlexGrid.Classic

Partial Public Class fmAP103
    Inherits System.Windows.Forms.Form

    '2006/8/24
    Private Const FGITEM_Remark As Integer = 10
    ''' <summary>
    ''' These indexes, like FGITEM_R1, are positions in msSQLMenuItem. Adding or reordering a
    ''' selected column shifts them.
    ''' </summary>
    Private Const FGITEM_R2 As Integer = 17
    ''' <summary>
    ''' SplitItemRemark writes remark parts two, three and four into R1, R2 and R3; keep these
    ''' indexes in step with the extra header names in initForm.
    ''' </summary>
    Private Const FGITEM_R3 As Integer = 18


    '2016/8/29

    Public Sub ShowForm()
        '2016/8/29
        Me.msMODE = "MENU"
        ' ShowDialog blocks until the form is hidden or closed. msMODE is set first so that
        ' cmdExit_Click hides the form instead of ending the whole process.
        Me.ShowDialog()
    End Sub

    Private Sub initForm()
        On Error GoTo ErrorHandler

        Dim sFileName As String

        ' Layout is frozen while the grids are set up and is released at EndRtn, even after an error.
        C1SizerLight1.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        ' DoEvents lets the wait cursor paint before the slower grid loads begin.
        DoEvents()

        Dim tip As ToolTip = New ToolTip()
        tip.SetToolTip(Me.lblProgID, App.UpdateDate)
        Me.Text = ""
        Call initCaption(Me, False)
        lblDate.Text = Format(Date.Now, gCalendar)
        ' The user ID shown here is replaced by a clock if Timer1 is later enabled, since its Tick
        ' handler writes into the same label.
        lblMode.Text = gUserID
        lblMsg.Text = msVER_ID
        Call WriteLog(App.EXEName & ": " & msVER_ID)
        Timer1.Interval = 1000 ' 每秒打一次
        Timer1.Enabled = False

        '----------setting fgMenu---------

        msSQLMenuType = "select rno, typeno, typename, price1cap, price2cap, price3cap, discount "
        msSQLMenuType = msSQLMenuType & " , remark, filedate, upddate "
        msSQLMenuType = msSQLMenuType & " from menutype "
        msSQLMenuType = msSQLMenuType & " order by typeno "

        Call FGSetHeader(fgMenu, _T("序號|^編號|類別|價格標示|價格標示2|價格標示3|^折扣|備註說明|建檔日期|修改日期", ""))
        fgMenu.ExplorerBar = ExplorerBarSettings.flexExSort
        fgMenu.SelectionMode = SelModeSettings.flexSelectionListBox
        fgMenu.Editable = EditableSettings.flexEDKbdMouse
        fgMenu.ColHidden(FGMENU_Rno) = True
        ' Typing TypeNo as Integer makes the explorer-bar sort numeric, so 10 sorts after 9.
        fgMenu.ColDataType(FGMENU_TypeNo) = GetType(Integer)
        fgMenu.ColAlignment(FGMENU_TypeNo) = AlignmentSettings.flexAlignCenterCenter

        Call FGLoad(fgMenu, msSQLMenuType)
        fgMenu.AutoSize(0, fgMenu.Cols - 1)
        '-----------------------------------

        '2006/8/24
        If FitsDB.goFC.GetParamValue("CustItemRemark", mvCustItemRemark) = False Then
            mvCustItemRemark = ""
        Else
            mvCustItemRemark = Trim(mvCustItemRemark)
        End If

        Call FGSetHeader(fgItem, _T("序號|類別|項次|項目名稱|>價格|>價格2|>價格3|送廚別|時價|類別|備註說明|代碼|控制碼|可點時間|可售數量|顏色代碼|R1|R2|R3|建檔日期|修改日期", ""))

        ' The column order here must match the fgItem header above. R1, R2 and R3 are blank
        ' placeholders, filled per row by SplitItemRemark rather than read from MENUITEM.
        msSQLMenuItem = "Select RNO, TypeNo, ItemNo ,ItemName "
        msSQLMenuItem = msSQLMenuItem & " , Price1 ,Price2, Price3"
        msSQLMenuItem = msSQLMenuItem & " ,KPType, OpenCode, ItemType, ReMark, ItemCode, CtrlFlag, AvailTime "
        msSQLMenuItem = msSQLMenuItem & " , AvailQty , ImgFile, '' as R1, '' as R2, '' as R3,  FileDate, UpdDate From MENUITEM "

        ' The R columns start hidden and are shown only when the CustItemRemark setting names
        ' them.
        fgItem.ColHidden(FGITEM_RNo) = True            'RNO
        fgItem.ColHidden(FGITEM_R1) = True            'R1
        '2006/8/24
        fgItem.ColHidden(FGITEM_R2) = True          'R2
        fgItem.ColHidden(FGITEM_R3) = True          'R3

        If mvCustItemRemark <> "" Then
            Dim ss() As String
            ss = Split(mvCustItemRemark, "/")    '2012/12/17 將Seperator從,改成/
            ' UBound > 1 means at least three parts, so the third name becomes the R3 header.
            If UBound(ss) > 1 Then
                fgItem(0, FGITEM_R3) = ss(2)
                fgItem.ColHidden(FGITEM_R3) = False
            End If
            If UBound(ss) > 0 Then
                fgItem(0, FGITEM_R2) = ss(1)
                fgItem.ColHidden(FGITEM_R2) = False
            End If

            ' R1 takes the first segment. Split of a non-empty setting always gives at
            ' least one part, so ss(0) exists here. Example: "Size/Ice/Sugar" gives the headers
            ' R1=Size, R2=Ice, R3=Sugar. Parts after the third are ignored.
            fgItem(0, FGITEM_R1) = ss(0)         '2016/4/27
            fgItem.ColHidden(FGITEM_R1) = False
        End If
        '----------------

        fgItem.Editable = EditableSettings.flexEDKbdMouse
        '-----------------------------------

        '----------setting fgNote---------
        Call FGSetHeader(fgNote, _T("序號|類別|排序號|口味|備註(加價)|建檔日期|修改日期", ""))
        fgNote.ExplorerBar = ExplorerBarSettings.flexExNone
        fgNote.Editable = EditableSettings.flexEDKbdMouse
        fgNote.ColHidden(FGNOTE_RNo) = True      'RNO

        '-----------------------------------

        Dim lbHasHQM As Boolean

        ' The presence of this fixed file path alone switches fg5 and tab 4 into the stop-sale
        ' layout below.
        sFileName = "C:\GoBK\GoMenu.exe"
        lbHasHQM = False
        If FileExists(sFileName) Then
            lbHasHQM = True
        End If
        '----------setting fg5---------
        With fg5     ' 停售用
            .Cols = 5
            Call FGSetHeader(fg5, _T(" 類別編號 | 部門別 |   |項目名稱(新)|項目名稱(舊)", ""))
            .ColWidth(0) = 100
            .ColWidth(3) = 190
            .ColWidth(4) = 230
            ' With four fixed columns, only the old item name column stays scrollable and
            ' editable.
            .FixedCols = 4
            .SelectionMode = SelModeSettings.flexSelectionByRow
            .ExtendLastCol = True
            .Editable = EditableSettings.flexEDKbdMouse
            .Rows = 1


            If lbHasHQM Then
                ' The header is rewritten to a single visible column, and columns 1 to 4 are
                ' hidden. The stop-sale list then shows only item names, with multi-row list-box
                ' selection.
                Call FGSetHeader(fg5, _T("項目名稱(停售)| | | |", ""))
                .ColWidth(0) = 1000
                .ColHidden(1) = True
                .ColHidden(2) = True
                .ColHidden(3) = True
                .ColHidden(4) = True
                .SelectionMode = SelModeSettings.flexSelectionListBox
                .ExplorerBar = ExplorerBarSettings.flexExNone
                .Width = 520
            End If
        End With
        '-----------------------------------

        '----------setting fgAutoNote---------
        Call FGSetHeader(fgAutoNote, _T("序號|類別|^項次|口味附註|備註|建檔日期|修改日期", ""))
        With fgAutoNote
            .ExplorerBar = ExplorerBarSettings.flexExSort
            .SelectionMode = SelModeSettings.flexSelectionListBox
            .Editable = EditableSettings.flexEDKbdMouse
            ' Two fixed columns keep RNo and TypeNo out of editing, while ListNo and ItemNote stay
            ' editable.
            .FixedCols = 2
            .ColWidth(FGAutoNote_TypeNo) = 55
            .ColWidth(FGAutoNote_ListNo) = 70
            .ColWidth(FGAutoNote_ItemNote) = 200
            .ColHidden(FGAutoNote_RNo) = True
            .ColHidden(FGAutoNote_Remark) = True
            .ColHidden(FGAutoNote_FileDate) = True
            .ColHidden(FGAutoNote_UpdDate) = True
        End With
        '-----------------------------------

        Label6.Text = _T("設定品項的備註欄設AN才能設定自帶口味項目(AN)", "")


        '-----------------------------------
        Cursor = Cursors.Default

        If FitsDB.goFC.GetParamValue("CalcPromo", msCalcPromo) = False Then
            msCalcPromo = ""
        Else
            ' UCase makes "y" and "Y" both count as enabled; any other value keeps cmdPromo
            ' hidden.
            msCalcPromo = UCase(msCalcPromo) & ""
        End If

        If msCalcPromo = "Y" Then
            cmdPromo.Visible = True
        Else
            cmdPromo.Visible = False
        End If
        cmdSearchItem.Visible = True
        DoEvents()


        '不在用的tab隱藏起來
        TabPage.TabPages(4).TabVisible = False
        If lbHasHQM Then
            TabPage.TabPages(4).TabVisible = True

            cmdUpdItemName.Visible = False
            cmdDel5.Visible = False
            cmdDelS2.Visible = False

            cmdStopItem.Visible = True
            cmdUnStopItem.Visible = True

        End If


        ' Titles starting with "BHQ" skip every edition lock below, so all grids and buttons keep
        ' the settings made above.
        If Mid(gIDMENUTitle, 1, 3) = "BHQ" Then


        Else
            ' Editions not listed keep full editing. HQM/HIQ still allow promo and image.
            ' STL/BRAVANIX lock every listed control. DORRALIO leaves fgItem editable and promo
            ' enabled.
            Select Case gvCustApp     '2018/1/2
                Case "HQM", "HIQ"
                    fgMenu.Editable = EditableSettings.flexEDNone
                    fgItem.Editable = EditableSettings.flexEDNone
                    fgNote.Editable = EditableSettings.flexEDNone
                    cmdAddMenutype.Enabled = False
                    cmdDelMenutype.Enabled = False
                    cmdSetTypeColor.Enabled = False
                    cmdLoadTCFile.Enabled = False
                    cmdLoadPCFile.Enabled = False
                    cmdSetItemType.Enabled = False
                    cmdSetKPType.Enabled = False
                    cmdHideItem.Enabled = False
                    cmdOpenCode.Enabled = False
                    cmdSetColor.Enabled = False
                    cmdSetS2.Enabled = False
                    cmdSortSelectedItem.Enabled = False
                    cmdCopyAll.Enabled = False
                    cmdFastAdd.Enabled = False
                    cmdCopyS2.Enabled = False
                    cmdPasteS2.Enabled = False
                    cmdAddMenuItem.Enabled = False
                    cmdDelMenuItem.Enabled = False

                Case "STL", "BRAVANIX"
                    fgMenu.Editable = EditableSettings.flexEDNone
                    fgItem.Editable = EditableSettings.flexEDNone
                    fgNote.Editable = EditableSettings.flexEDNone
                    cmdAddMenutype.Enabled = False
                    cmdDelMenutype.Enabled = False
                    cmdSetTypeColor.Enabled = False
                    cmdLoadTCFile.Enabled = False
                    cmdLoadPCFile.Enabled = False
                    cmdPromo.Enabled = False
                    cmdSetItemType.Enabled = False
                    cmdSetKPType.Enabled = False
                    cmdHideItem.Enabled = False
                    cmdOpenCode.Enabled = False
                    cmdSetColor.Enabled = False
                    cmdSetImage.Enabled = False
                    cmdSetS2.Enabled = False
                    cmdSortSelectedItem.Enabled = False
                    cmdCopyAll.Enabled = False
                    cmdFastAdd.Enabled = False
                    cmdCopyS2.Enabled = False
                    cmdPasteS2.Enabled = False
                    cmdAddMenuItem.Enabled = False
                    cmdDelMenuItem.Enabled = False

                Case "DORRALIO"        ' 2018/3/9
                    fgMenu.Editable = EditableSettings.flexEDNone
                    fgNote.Editable = EditableSettings.flexEDNone
                    cmdAddMenutype.Enabled = False
                    cmdDelMenutype.Enabled = False
                    cmdSetTypeColor.Enabled = False
                    cmdLoadTCFile.Enabled = False
                    cmdLoadPCFile.Enabled = False
                    cmdSetItemType.Enabled = False
                    cmdSetKPType.Enabled = False
                    cmdHideItem.Enabled = False
                    cmdOpenCode.Enabled = False
                    cmdSetColor.Enabled = False
                    cmdSetImage.Enabled = False
                    cmdSetS2.Enabled = False
                    cmdSortSelectedItem.Enabled = False
                    cmdCopyAll.Enabled = False
                    cmdFastAdd.Enabled = False
                    cmdCopyS2.Enabled = False
                    cmdPasteS2.Enabled = False
                    cmdAddMenuItem.Enabled = False
                    cmdDelMenuItem.Enabled = False
            End Select
        End If

        If FitsDB.goFC.GetParamValue("Win10ConvJP", msWin10ConvJP) = False Then
            msWin10ConvJP = ""
        Else
            msWin10ConvJP = UCase(msWin10ConvJP) & ""
        End If

        ' moConvJP is created only for the value "Y" (any case); other values leave it unassigned
        ' here.
        If msWin10ConvJP = "Y" Then
            moConvJP = New cmConvJP
        End If

        Call SetDispPM(Me)
' Both the normal path and ErrorHandler arrive here, so the sizer and the cursor are always
' restored. On Error Resume Next keeps a failure in this cleanup from looping back into the
' handler.
EndRtn:
        On Error Resume Next
        C1SizerLight1.Enabled = True
        Cursor = Cursors.Default
        Exit Sub

ErrorHandler:
        ErrorProc("initForm")
        Resume EndRtn

    End Sub

    Private Sub lblDate_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDate.DoubleClick
        On Error GoTo ErrorHandler

        Dim lsMsg As String, lsDir As String

        lsMsg = ""
        lsDir = ""

        ' Double-clicking the date label opens the log file if it exists; otherwise the missing
        ' path is shown in lblMsg.
        If FileExists(gLOGFile) Then
            OpenTxtFile(gLOGFile)
        Else
            lsMsg = _T("沒找到檔案:", "") & gLOGFile
            DisplblMsg(lblMsg, lsMsg, 0)
        End If
EndRtn:
        On Error Resume Next
        Exit Sub

ErrorHandler:
        ErrorProc("lblDate_DoubleClick")
        Resume EndRtn

    End Sub

    Private Sub lblMode_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblMode.DoubleClick
        On Error GoTo ErrorHandler

        Dim lsMsg As String, lsDir As String

        lsMsg = ""
        lsDir = ""

        ' Does the same for the error file instead of the log file.
        If FileExists(gERRFile) Then
            OpenTxtFile(gERRFile)
        Else
            lsMsg = _T("沒找到檔案:", "") & gERRFile
            DisplblMsg(lblMsg, lsMsg, 0)
        End If
EndRtn:
        On Error Resume Next
        Exit Sub

ErrorHandler:
        ErrorProc("lblMode_DoubleClick")
        Resume EndRtn

    End Sub

    Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        ' Outside "MENU" mode, End terminates the application immediately, without any further
        ' form events.
        If msMODE = "MENU" Then       '2016/8/29
            Me.Hide()
        Else
            End
        End If
    End Sub

    Private Sub fmAP103_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Runs only once Timer1 is enabled (initForm leaves it off) and replaces the user ID in
        ' lblMode once per second.
        lblMode.Text = Format(Now, "HH:mm:ss")
    End Sub

    ''' <summary>
    ''' Moves extra values packed into the Remark cell of one fgItem row into R1 to R3. Example:
    ''' "Hot/L/Ice/Less" leaves "Hot" in Remark and sets R1="L", R2="Ice", R3="Less". A remark with
    ''' no slash stays unchanged, and parts after the fourth are dropped.
    ''' </summary>
    Private Sub SplitItemRemark(ByVal pvRow As Object)
        On Error GoTo ErrorHandler

        Dim vArray() As String

        vArray = Split(fgItem(CInt(pvRow), FGITEM_Remark), "/")     '2012/12/17 將Seperator從,改成/
        If UBound(vArray) < 0 Then
        Else
            ' The first part overwrites Remark before the others are copied, so running this twice
            ' on one row would split the already-shortened text again.
            fgItem(CInt(pvRow), FGITEM_Remark) = vArray(0)
            If UBound(vArray) > 0 Then
                fgItem(CInt(pvRow), FGITEM_R1) = vArray(1)
            End If
            If UBound(vArray) > 1 Then
                fgItem(CInt(pvRow), FGITEM_R2) = vArray(2)
            End If
            If UBound(vArray) > 2 Then
                fgItem(CInt(pvRow), FGITEM_R3) = vArray(3)
            End If

        End If

EndRtn:
        On Error Resume Next
        Exit Sub

ErrorHandler:
        ErrorProc("fmAP103_SplitItemRemark")
        Resume EndRtn

    End Sub

    Private Sub cmdAddMenutype_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddMenutype.Click
        On Error GoTo ErrorHandler

        Dim lsTypeNo As String
        Dim rs As FitsRS

        lsTypeNo = ""
        ' The new number is one more than the largest TypeNo; for example, a maximum of 7 gives
        ' "8".
        vSQL = "select max(TypeNo) as maxNO FROM MENUTYPE"
        rs = FitsDB.goFC.Execute(vSQL, 0)
        If rs.EOF Then
            lsTypeNo = "1"
        Else
            lsTypeNo = rs(0) & ""
            ' A null or empty maximum gives Val of 0, as does an empty table, so numbering then
            ' starts at 1.
            If Val(lsTypeNo) > 0 Then
                lsTypeNo = Val(lsTypeNo) + 1
            Else
                lsTypeNo = "1"
            End If
        End If

        ' The row gets a default localized name and an empty remark, and the user edits both in
        ' the grid afterwards.
        vSQL = "Insert Into MenuType ( TypeNo , TypeName, remark  ) values ('"
        vSQL = vSQL & lsTypeNo
        vSQL = vSQL & "' , " & QuotStr(_T("名稱", ""), False) & " , '' )"
        FitsDB.goFC.Execute(vSQL, 0)

        ' Reloading replaces every grid row from msSQLMenuType, so unsaved edits in fgMenu are not
        ' kept.
        Call FGLoad(fgMenu, msSQLMenuType)
        fgMenu.AutoSize(0, fgMenu.Cols - 1)

        ' The query orders by typeno, so when that column sorts numerically the new, largest
        ' number lands on the last row and is selected.
        fgMenu.Row = fgMenu.Rows - 1
EndRtn:
        On Error Resume Next
        ' Focus returns to fgMenu on success and after an error alike.
        fgMenu.Focus()
        Exit Sub

ErrorHandler:
        ErrorProc("cmdAddMenutype_Click")
        Resume EndRtn

    End Sub

    Private Sub fgMenu_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgMenu.BeforeEdit
        On Error GoTo ErrorHandler
        ' Every other column is left to the grid's Editable setting, which initForm turns off for
        ' the locked editions.
        Select Case e.Col
            ' The key and the two date columns stay read-only.
            Case FGMENU_Rno, FGMENU_filedate, FGMENU_upddate
                e.Cancel = True
        End Select
EndRtn:
        On Error Resume Next
        Exit Sub
ErrorHandler:
        ErrorProc("fgMenu_BeforeEdit")
        Resume EndRtn
    End Sub


End Class
