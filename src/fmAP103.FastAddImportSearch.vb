' Handlers on the menu maintenance form that copy the selected rows of the item grid fgItem into
' another menu category as new MENUITEM records, search items by name, load category-update (TC)
' and price-change (PC) files, and edit auto-note rows in MENUNOTE. Switching to a tab loads its
' data for the category row selected in fgMenu, and the auto-note tab also needs a current row in
' fgItem. The handlers build SQL in the shared vSQL, starting from the msSQLMenuItem select for
' item lists. While mvCustItemRemark is set, item remarks are joined with "/" when saved, and
' SplitItemRemark runs on every fgItem row after each load. CopyS2Temp.txt in the application
' folder links the copy, fast-add and paste handlers. Errors go to ErrorProc with the procedure
' name.
Partial Public Class fmAP103
    Inherits System.Windows.Forms.Form

    '副項品項設定欄位(FGITEM)

    Private Sub CopyToS2Item()
        On Error GoTo ProcError
        Dim loRS, loRS1 As FitsRS
        Dim sFilename, sUploadTime As String
        Dim i As Integer
        Dim iItemNo As Integer
        Dim sText As String
        Dim sSQL As String
        Dim sMsg As String = ""
        Dim sTypeNo As String = ""
        ' With no row selected, a message is shown and the existing copy file is left as it is.
        If fgItem.SelectedRows < 1 Then
            sMsg = _T("請先選擇品項", "")
            frmMsg.ShowMsg(sMsg, "", False)
            Exit Sub

        End If
        sFilename = App.Path & "\CopyS2Temp.txt"
        If FileExists(sFilename) Then
            Kill(sFilename)
            DoEvents()
        End If

        For i = 1 To fgItem.Rows - 1
            If fgItem.IsSelected(i) Then
                iItemNo += 1
                ' Line layout is sequence number, item name, three zero fields, KP type, an empty
                ' field, item code, another empty field and image file; for example
                ' "1,Soup,0,0,0,K1,,A01,,soup.jpg".
                sText = iItemNo & "," & fgItem(i, FGITEM_ItemName) & ",0,0,0,"
                sText = sText & fgItem(i, FGITEM_KPType) & "," & "" & "," & fgItem(i, FGITEM_ItemCode) & _
                                ",," & fgItem(i, FGITEM_ImgFile)
                Call WriteText(sText, sFilename, Nothing)
            End If
        Next
        Exit Sub

ProcError:
        ' Any runtime error is reported through ErrorProc and the sub exits, so a file may hold
        ' only the lines written before the error.
        ErrorProc("CopyToS2Item")
        Exit Sub
        Resume Next
    End Sub
    ''' <summary>
    ''' Adds a new MENUITEM for each selected fgItem row under a category the user picks. Names get
    ''' an optional prefix or suffix, and item numbers either keep the source values or continue
    ''' after the target category's highest ItemNo.
    ''' </summary>
    Private Sub cmdFastAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFastAdd.Click
        On Error GoTo ProcError
        Dim sNo, sName, sID, sItemName As String
        Dim iGrp As Integer
        Dim i As Object
        Dim sItemType As String
        Dim iMax As Integer
        Dim oProc As Object
        Dim rs As FitsRS
        Dim sMsg As String = ""
        Dim sTypeNo As String = ""
        Dim oMenuItem As MENUITEM
        Dim oGrp, sSame As Object
        Dim sRemark As String
        sRemark = ""
        vSQL = "Select TypeNo, TypeName From MENUTYPE"
        vSQL = vSQL & " Order By TypeNo"
        ' When PickItem returns False, no records are added; the selected rows go to the copy file
        ' through CopyToS2Item instead.
        If frmCombo.PickItem(vSQL, sTypeNo, "", "", "") = False Then
            Call CopyToS2Item()
            Exit Sub
        End If

        sMsg = _T("請輸入", "")
        sMsg = sMsg & vbCrLf & _T("附加在項目名稱前的文字", "")
        sMsg = sMsg & vbCrLf & _T("(如果第一碼是>, 就附加在項目名稱後)", "")

        ' A leading ">" makes the rest of the input a suffix, otherwise the whole input is a
        ' prefix: ">(L)" on "Tea" gives "Tea(L)", while "Hot " gives "Hot Tea". Empty input leaves
        ' names unchanged.
        oProc = InputBox(sMsg, "", "", -1, -1)

        ' One MENUITEM object serves every row, and each field assigned in the loop is reassigned
        ' for every row before AddNew.
        oMenuItem = New MENUITEM
        sSame = ""
        sMsg = _T("是否要使用原項次?", "")
        ' Answering yes keeps each source row's own ItemNo. Answering no numbers the new items
        ' after the current maximum ItemNo in the target category.
        If frmSure.ShowMsg(sMsg, "", True) Then
            sSame = "Y"
        Else
            sSame = "N"
            vSQL = " select max(itemno) As AAA from menuitem "
            vSQL = vSQL & " WHERE TypeNo = " & ValFS(sTypeNo)
            rs = goFC.Execute(vSQL, 0)
            iMax = CInt(ValFS(rs("AAA") & ""))
        End If
        iGrp = 0
        For i = 1 To fgItem.Rows - 1
            If fgItem.IsSelected(i) Then
                iGrp = iGrp + 1
                If LeftFS(oProc, 1) = ">" Then
                    oMenuItem.ItemName = fgItem(i, FGITEM_ItemName) & Mid(oProc, 2)
                Else
                    oMenuItem.ItemName = oProc & fgItem(i, FGITEM_ItemName)
                End If

                If sSame = "Y" Then
                    oMenuItem.ItemNo = CLng(fgItem(i, FGITEM_ItemNo))
                Else
                    ' iGrp counts only selected rows, so with a maximum of 12 and three selected
                    ' rows the new items get 13, 14 and 15, even if unselected rows lie between
                    ' them.
                    oMenuItem.ItemNo = iMax + iGrp
                End If

                oMenuItem.Price1 = CDec(fgItem(i, FGITEM_Price1))
                oMenuItem.Price2 = CDec(fgItem(i, FGITEM_Price2))
                oMenuItem.Price3 = CDec(fgItem(i, FGITEM_Price3))
                oMenuItem.KPtype = fgItem(i, FGITEM_KPType)
                oMenuItem.OpenCode = fgItem(i, FGITEM_OpenCode)
                oMenuItem.TypeNo = CInt(sTypeNo)
                oMenuItem.ItemType = fgItem(i, FGITEM_ItemType)
                ' Without the custom remark setting, the single Remark column is copied as it is.
                If mvCustItemRemark = "" Then
                    oMenuItem.Remark = fgItem(i, FGITEM_Remark)
                Else
                    ' The four remark columns are joined with "/" in the order Remark, R1, R2,
                    ' R3, e.g. "A/B/C/D".
                    oMenuItem.Remark = fgItem(i, FGITEM_Remark) & "/" & fgItem(i, FGITEM_R1) &
                         "/" & fgItem(i, FGITEM_R2) & "/" & fgItem(i, FGITEM_R3)
                End If

                oMenuItem.ItemCode = fgItem(i, FGITEM_ItemCode)
                oMenuItem.CtrlFlag = fgItem(i, FGITEM_CtrlFlag)
                oMenuItem.AvailTime = fgItem(i, FGITEM_AvailTime)
                oMenuItem.ImgFile = fgItem(i, FGITEM_ImgFile)
                ' A failed AddNew ends the whole handler: items already added stay in the table
                ' and fgItem is not reloaded.
                If oMenuItem.AddNew(goFC) = False Then
                    Exit Sub
                End If
            End If
        Next
        ' fgItem is reloaded only when the target category is the one currently selected in
        ' fgMenu, because the grid lists that category's items. Otherwise the grid keeps showing
        ' the source rows.
        oGrp = ValFS(fgMenu.Item(fgMenu.Row, FGMENU_TypeNo))

        If oGrp = ValFS(sTypeNo) Then
            vSQL = msSQLMenuItem
            vSQL = vSQL & " Where TypeNo = " & ValFS(sTypeNo)
            vSQL = vSQL & " order by itemno"
            FGLoad(fgItem, vSQL)
            If mvCustItemRemark <> "" Then
                For i = 1 To fgItem.Rows - 1
                    SplitItemRemark(i)
                Next
            End If
        End If
        Exit Sub

ProcError:
        ErrorProc("cmdFastAdd_Click")
        Exit Sub
        Resume Next
    End Sub
    Private Sub cmdItemPromo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdItemPromo.Click
        ' Any error while opening the promotion form is ignored.
        On Error Resume Next
        fmItemPromo.ShowForm("")

    End Sub
    Private Sub TabPage_SelectedIndexChanged(ByVal sender As System.Object,
                                             ByVal e As System.EventArgs) Handles TabPage.SelectedIndexChanged
        On Error GoTo ProcError
        Dim iRow As Integer
        Dim sTypeNo, sMsg, sPriceCap, sPrice1, sPrice2, sPrice3, sRemark, sCtrlFlag, sImgFile As String
        ' Each tab is loaded again every time it is entered, so edits made elsewhere show up on
        ' return. Every case uses the TypeNo of fgMenu's current row.
        Select Case TabPage.SelectedIndex
            Case 1  '品項資料
                sTypeNo = fgMenu(fgMenu.Row, FGMENU_TypeNo)
                vSQL = msSQLMenuItem
                vSQL = vSQL & " Where TypeNo = " & ValFS(sTypeNo)
                vSQL = vSQL & " order by iTemNo"
                FGLoad(fgItem, vSQL)     'Flexgrid 載入
                fgItem.AutoSize(0, fgItem.Cols - 1)

                ' The Price2 and Price3 columns show only when the category row has a Price2 or
                ' Price3 caption, and that caption becomes the column header.
                sPriceCap = fgMenu(fgMenu.Row, FGMENU_Price2Cap)
                If sPriceCap = "" Then
                    fgItem.ColHidden(FGITEM_Price2) = True
                Else
                    fgItem.ColHidden(FGITEM_Price2) = False
                    fgItem(0, FGITEM_Price2) = sPriceCap
                End If

                sPriceCap = fgMenu(fgMenu.Row, FGMENU_Price3Cap)
                If sPriceCap = "" Then
                    fgItem.ColHidden(FGITEM_Price3) = True
                Else
                    fgItem.ColHidden(FGITEM_Price3) = False
                    fgItem(0, FGITEM_Price3) = sPriceCap
                End If

                If mvCustItemRemark <> "" Then
                    For iRow = 1 To fgItem.Rows - 1
                        SplitItemRemark(iRow)
                    Next
                End If
            ' Notes tab: the category's MENUNOTE rows go into fgNote, ordered by ListNo.
            Case 2
                sTypeNo = fgMenu(fgMenu.Row, FGMENU_TypeNo)
                vSQL = "select   RNo, TypeNo, ListNo, ItemNote, "
                vSQL = vSQL & " Remark, FileDate, UpdDate  from MenuNote Where TypeNo = " & ValFS(sTypeNo)
                vSQL = vSQL & " order by ListNo"
                FGLoad(fgNote, vSQL)
                fgNote.AutoSize(0, fgNote.Cols - 1)


            Case 3  'AutoNote
                ' The auto-note grid is cut back to its header first, so notes of a previous item
                ' never stay visible when no item is selected.
                fgAutoNote.Rows = 1
                ' Row 0 of fgItem is the header, so an actual data row must exist and be current.
                If fgItem.Rows <= 1 Or fgItem.Row < 1 Then
                    sMsg = _T("請先選擇品項..", "")
                    DisplblMsg(lblMsg, sMsg, 0)
                    Return
                End If
                iRow = fgItem.Row
                txtItemName.Text = fgItem(iRow, FGITEM_ItemName)
                sRemark = fgItem(iRow, FGITEM_Remark)
                sCtrlFlag = fgItem(iRow, FGITEM_CtrlFlag)

                ' The auto-note panel opens only when Remark or CtrlFlag is exactly "AN". Its
                ' notes are MENUNOTE rows of type mcAUTONOTE_TYPE whose Remark equals the item
                ' name, so they are matched by name, not by item number.
                If sRemark = "AN" Or sCtrlFlag = "AN" Then
                    fgAutoNote.Rows = 1
                    pnlAN.Visible = True
                    vSQL = "select RNO,TypeNo, ListNo ,ItemNote, Remark "
                    vSQL = vSQL & " ,FileDate,updDate from MENUNOTE"
                    vSQL = vSQL & " Where TypeNo =  " & ValFS(mcAUTONOTE_TYPE)
                    vSQL = vSQL & "   and Remark = " & QuotStr(txtItemName.Text, False)
                    vSQL = vSQL & " Order By ListNo "
                    FGLoad(fgAutoNote, vSQL)

                    ' Label6 and pnlAN are shown alternately: the label when the item has no auto
                    ' notes, the panel when it does.
                    Label6.Visible = False
                Else
                    pnlAN.Visible = False
                    Label6.Visible = True
                End If

        End Select
        Exit Sub

ProcError:
        ErrorProc("tabPage_SelectedIndexChanged")
        Return
        Resume Next
    End Sub

    Private Sub fgItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fgItem.Click

    End Sub

    Private Sub fgAutoNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fgAutoNote.Click

    End Sub

    ''' <summary>
    ''' Saves each auto-note cell edit straight to MENUNOTE, keyed by the row's RNo. It then reads
    ''' UpdDate back into the grid, so the grid shows the stamp the database stored.
    ''' </summary>
    Private Sub fgAutoNote_ValidateEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles fgAutoNote.ValidateEdit
        On Error GoTo ProcError

        Dim loRS As FitsRS
        Dim sMsg, sRNo As String
        sMsg = ""
        sRNo = ""
        Dim sEditText As Object = fgAutoNote.EditText
        Dim oPK As Object = fgAutoNote(e.Row, FGAutoNote_RNo)
        Dim oUpdDate As Object
        Select Case e.Col
            ' TypeNo edits are not written to the table; only ListNo and ItemNote are saved.
            Case FGAutoNote_TypeNo
            Case FGAutoNote_ListNo
                ' A non-numeric ListNo cancels the edit, the cell keeps its old value, and no
                ' update or refresh runs.
                If IsNumeric(sEditText) = False Then
                    sMsg = "請輸入正確數字.."
                    DisplblMsg(lblMsg, sMsg, 0)
                    e.Cancel = True
                    Exit Sub
                End If
                vSQL = "UPDATE MENUNOTE Set ListNo = " & QuotStr(sEditText, False)
                vSQL = vSQL & " , UpdDate = " & goFC.GetDateString
                vSQL = vSQL & " WHERE RNo = " & ValFS(oPK)
                goFC.Execute(vSQL, 0)

            Case FGAutoNote_ItemNote
                vSQL = "UPDATE MENUNOTE Set ItemNote = " & QuotStr(sEditText, False)
                vSQL = vSQL & " , UpdDate = " & goFC.GetDateString
                vSQL = vSQL & " WHERE RNo = " & ValFS(oPK)
                goFC.Execute(vSQL, 0)

        End Select

        ' This runs for every column that reaches here, including ones with no update, re-reading
        ' UpdDate for the edited row.
        vSQL = "Select UpdDate From MENUNOTE "
        vSQL = vSQL & " WHERE RNo = " & ValFS(oPK)
        loRS = goFC.Execute(vSQL, 0)
        oUpdDate = loRS("UpdDate")
        fgAutoNote(e.Row, FGAutoNote_UpdDate) = oUpdDate

        Exit Sub
ProcError:
        ErrorProc("fmAP103.fgAutoNote_ValidateEdit")
        Return
        Resume Next
    End Sub

    Private Sub fgMenu_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles fgMenu.KeyDown
        On Error Resume Next
        ' Enter acts like Tab: SendKeys moves to the next cell, and SuppressKeyPress keeps the
        ' grid from handling Enter itself. Other keys pass through untouched.
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        Else
            Exit Sub
        End If
        e.SuppressKeyPress = True
    End Sub

    Private Sub fgMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fgMenu.Click

    End Sub

    Private Sub fgItem_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles fgItem.KeyDown
        On Error Resume Next
        ' Same Enter-to-Tab mapping as fgMenu.
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        Else
            Exit Sub
        End If
        e.SuppressKeyPress = True
    End Sub

    Private Sub fgNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fgNote.Click

    End Sub

    Private Sub fgNote_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles fgNote.KeyDown
        On Error Resume Next
        ' Same Enter-to-Tab mapping as fgMenu.
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        Else
            Exit Sub
        End If
        e.SuppressKeyPress = True
    End Sub

    Private Sub cmdLoadTCFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoadTCFile.Click
        ' Lets the user choose a TC*.txt file from the DAT folder beside the application folder,
        ' confirm it, and process it with ProcTCfile.
        On Error GoTo ProcError
        Dim loFileDiag As New OpenFileDialog
        Dim sFilename, stmpFilename, sUploadTime As String

        Dim sMsg As String
        loFileDiag.InitialDirectory = App.Path & "\..\DAT"
        loFileDiag.Filter = _T("TC檔案(TC*.txt)|TC*.txt", "")
        If loFileDiag.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            stmpFilename = loFileDiag.FileName
            Call GetFileName(stmpFilename)
            Call GetPath(stmpFilename)
            sFilename = loFileDiag.FileName
            If FileExists(sFilename) = False Then
                sMsg = sFilename & _T("檔案找不到", "")
                Exit Sub
            Else
                sMsg = _T("確定要載入", "") & sFilename & "??"
            End If

            If frmSure.ShowMsg(sMsg, "", True) = False Then
                Exit Sub
            End If

            Dim ExecTime As String = ""
            If Not ProcTCfile(sFilename, ExecTime) Then
                sMsg = _T("類別更新檔處理錯誤", "") & vbCrLf
                sMsg = sMsg & _T("類別更新檔名: ", "") & sFilename
                frmMsg.ShowMsg(sMsg, "", False)
            End If
            ' fgMenu is reloaded after processing whether ProcTCfile succeeded or not, so any
            ' categories changed before a failure still show.
            FGLoad(fgMenu, msSQLMenuType)
            fgMenu.AutoSize(0, fgMenu.Cols - 1)
        End If

        Exit Sub

ProcError:
        ErrorProc("cmdLoadTCFile_Click")
        Exit Sub
        Resume Next
    End Sub

    Private Sub cmdLoadPCFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLoadPCFile.Click
        ' Same choose-and-confirm flow as the TC load, for PC*.txt price-change files passed to
        ' ProcPCfile. No grid is reloaded afterwards.
        On Error GoTo ProcError
        Dim fd As New OpenFileDialog
        Dim sFilename As String
        Dim sMsg As String
        fd.InitialDirectory = App.Path & "\..\DAT"
        fd.Filter = _T("PC檔案(PC*.txt)|PC*.txt", "")
        If fd.ShowDialog <> Windows.Forms.DialogResult.Cancel Then
            sFilename = fd.FileName
            If FileExists(sFilename) = False Then
                sMsg = sFilename & _T("檔案找不到", "")
                Exit Sub
            Else
                sMsg = _T("確定要載入", "") & sFilename & "??"
            End If

            If frmSure.ShowMsg(sMsg, "", True) = False Then
                Exit Sub
            End If
            Dim ExecTime As String = ""

            If Not ProcPCfile(sFilename, ExecTime) Then
                sMsg = _T("變價檔處理錯誤", "") & vbCrLf
                sMsg = sMsg & _T("變價檔名: ", "") & sFilename
                frmMsg.ShowMsg(sMsg, "", False)
            End If
        End If

        Exit Sub

ProcError:
        ErrorProc("cmdLoadPCFile_Click")
        Exit Sub
        Resume Next
    End Sub
    Private Sub cmdCopyS2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCopyS2.Click
        ' Needs at least one selected fgItem row. It deletes any earlier CopyS2Temp.txt, disables
        ' the form while it works and shows a copied-item count in lblMsg.
        On Error GoTo ProcError
        Dim loRS, loRS1 As FitsRS
        Dim sFilename, sUploadTime As String
        Dim i As Integer
        Dim iItemNo As Integer
        Dim oPK As Object
        Dim sText As String
        Dim sSQL As String
        Dim sMsg As String = ""
        Dim sTypeNo As String = ""
        If fgItem.SelectedRows < 1 Then
            sMsg = _T("請先選擇品項", "")
            frmMsg.ShowMsg(sMsg, "", False)
            GoTo ProcExit

        End If
        sFilename = App.Path & "\CopyS2Temp.txt"
        If FileExists(sFilename) Then
            Kill(sFilename)
            DoEvents()
        End If
        Me.Enabled = False

        iItemNo = 0
        DisplblMsg(lblMsg, _T("複製附餐品項數:", "") & CStr(iItemNo), 0)

' Both the normal path and the error path end here, so the form is always enabled again before the
' sub exits.
ProcExit:
        On Error Resume Next
        Me.Enabled = True
        Exit Sub

ProcError:
        ErrorProc("cmdCopyS2_Click")
        Resume ProcExit
        Resume Next
    End Sub
    Private Sub cmdPasteS2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPasteS2.Click
        ' Needs CopyS2Temp.txt to exist. It asks for the same prefix or ">"-suffix text as the
        ' fast add, opens the file with the system default encoding and reports in lblMsg.
        On Error GoTo ProcError
        Dim sOldProc As String
        Dim sItemName As String
        Dim sID As String
        Dim sFilename As String
        Dim oReader As IO.StreamReader
        Dim sMsg As String = ""
        Dim sNoteMark As String = ""
        sFilename = App.Path & "\CopyS2Temp.txt"

        If FileExists(sFilename) = False Then
            sMsg = _T("請先複製附餐項目", "")
            DisplblMsg(lblMsg, sMsg, 0)
            GoTo ProcExit
        End If

        sMsg = "請輸入" & vbCrLf & "附加在項目名稱前的文字" &
                   vbCrLf & "(如果第一碼是>, 就附加在項目名稱後)"

        sOldProc = InputBox(sMsg, "", "", -1, -1)

        Dim oMenuItem As New MENUITEM

        oReader = New IO.StreamReader(sFilename, System.Text.Encoding.Default)
        sMsg = _T("已複製", "")
        DisplblMsg(lblMsg, sMsg, 0)

ProcExit:
        On Error Resume Next
        ' oReader is Nothing when the copy file is missing. Resume Next lets Close fail quietly so
        ' that Me.Enabled is still restored.
        oReader.Close()
        Me.Enabled = True
        Exit Sub

ProcError:
        ErrorProc("cmdPasteS2_Click")
        Resume ProcExit
        Resume Next
    End Sub

    Private Sub cmdSearchItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearchItem.Click
        ' An empty search text reloads the current fgMenu category. Any other text matches item
        ' names across all categories with LIKE, so "Tea" becomes '%Tea%' and results are ordered
        ' by TypeNo and then ItemNo.
        On Error GoTo ProcError

        Dim sMsg As String
        Dim sItemName As String = ""
        Dim sTypeNo As String
        Dim oFind As String
        sMsg = _T("請輸入查詢條件", "")
        ' ShowInput2 returning False means the search was abandoned, and the grid is left
        ' unchanged.
        If frmANumKey.ShowInput2(sItemName, sMsg, "") = False Then
            Exit Sub
        End If

        sTypeNo = fgMenu(fgMenu.Row, FGMENU_TypeNo)

        If sItemName = "" Then
            vSQL = msSQLMenuItem
            vSQL = vSQL & " Where TypeNo = " & ValFS(sTypeNo)
            vSQL = vSQL & " order by iTemNo"
        Else
            vSQL = msSQLMenuItem
            vSQL = vSQL & " Where itemname like " & QuotStr("%" & sItemName & "%", False)
            vSQL = vSQL & " order by TypeNo, iTemNo"
        End If
        FGLoad(fgItem, vSQL)
        If mvCustItemRemark <> "" Then
            For iRow As Integer = 1 To fgItem.Rows - 1
                SplitItemRemark(iRow)
            Next
        End If
        Exit Sub

ProcError:
        ErrorProc("cmdSearchItem_Click")
        Exit Sub
        Resume Next
    End Sub


End Class
