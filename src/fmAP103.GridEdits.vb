' Saves cell edits from two grids straight to the database: fgItem rows go to MENUITEM and fgNote
' rows go to MENUNOTE, with the row picked by the number in the RNo column. ValidateEdit runs
' before the grid commits the edit, so the cell still holds the old value and setting e.Cancel
' keeps it there. Each handler first checks the new text for its column, then updates that one
' column together with updDate, then reads the row back to refresh the UpdDate cell. Changes to
' item type number and item name are also copied to related OrderI, MENUNOTE, MENUITEM and
' MATUSAGE rows.
Partial Public Class fmAP103
    Inherits System.Windows.Forms.Form

    Private Sub fgItem_ValidateEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles fgItem.ValidateEdit
        On Error GoTo ErrHand
        Dim lcCol, lcRow As Integer
        Dim loItem As FitsRS
        Dim lcText, lcKey, lcItemName As String, lcSQL, lcOldText As String
        Dim lcMsg As String
        Dim lcBadChar As String = ""
        ' EditText is the uncommitted new text, while the cells of this row, such as RNo, TypeNo
        ' and ItemName, still hold their pre-edit values. Later steps depend on that.
        lcCol = e.Col : lcRow = e.Row
        lcText = fgItem.EditText
        ' lcOldText is the committed value still in the cell. The edit is compared against it so
        ' that unchanged text saves nothing, logs nothing and leaves UpdDate alone.
        lcOldText = fgItem.Item(e.Row, e.Col)
        ' lcKey is joined into every WHERE clause without quotes, so the RNo cell must hold a
        ' plain number.
        lcKey = fgItem(e.Row, FGITEM_RNo)
        ' Shows column, row, new text and key in the status label, for example "5,3,12,101".
        lcMsg = lcCol & "," & lcRow & "," & lcText & "," & lcKey
        lblMsg.Text = lcMsg
        '
        If lcOldText = lcText Then Exit Sub
        '
        Select Case lcCol
            ' The RNo and date columns have empty cases. They save nothing but still reach the
            ' UpdDate read-back at the end.
            Case FGITEM_RNo

            Case FGITEM_TypeNo      '類別編號
                ' CheckIntNum must pass before anything is written; on failure e.Cancel restores
                ' the old cell text.
                If CheckIntNum(lcText) = False Then   '鍵值檢查
                    MsgBox(_T("此欄位必須輸入數值", ""))
                    e.Cancel = True
                    Exit Sub
                End If
                lcSQL = "update MENUITEM set TypeNo = " & " " _
                      & "" & QuotStr(lcText, False)
                lcSQL = lcSQL & " , updDate  =  " + " " _
                              & "" & FitsDB.goFC.GetDateString
                lcSQL = lcSQL & " Where Rno = " + " " + lcKey
                FitsDB.goFC.Execute(lcSQL, 0)
                '記錄異動內容
                lcItemName = fgItem.Item(e.Row, FGITEM_ItemName)
                ' The TypeNo cell is not committed yet, so lcType is the old type number. Order
                ' lines are matched on that old value.
                Dim lcType As String = fgItem.Item(e.Row, FGITEM_TypeNo)
                '修改全部點單的品項類別
                Dim lnCnt As Integer = 0
                ' Counts OrderI lines with the old type and this item name. The count is shown in
                ' the confirmation prompt, and no prompt appears when it is zero.
                vSQL = "Select Count(*) as CountItem From OrderI "
                vSQL = vSQL & " WHERE TypeNo = " & lcType
                vSQL = vSQL & "   And ItemName = " & QuotStr(lcItemName, False)
                loItem = FitsDB.goFC.Execute(vSQL, 0)
                If loItem.EOF = False Then
                    ' Appending "" turns a null count into "", and Val of "" gives 0, so a null is
                    ' treated as no matching lines.
                    lnCnt = Val(loItem.Item("CountItem") & "")
                End If
                If lnCnt > 0 Then
                    vMsg = _T("是否要將點單記錄檔中的", "") & lnCnt
                    vMsg = vMsg & _T("筆點單明細一併修改?", "")
                    ' Order lines are changed only if the user confirms. Otherwise only the
                    ' MENUITEM row gets the new type.
                    If frmSure.ShowMsg(vMsg, "", True) = True Then
                        ' The wait cursor and DoEvents let the form repaint before a possibly long
                        ' OrderI update.
                        Cursor = Cursors.WaitCursor
                        DoEvents()
                        ' lcText goes in unquoted here, which works because CheckIntNum has
                        ' already accepted it.
                        vSQL = "UPDATE OrderI Set TypeNo = " & lcText
                        vSQL = vSQL & " WHERE TypeNo = " & lcType
                        vSQL = vSQL & "   And ItemName = " & QuotStr(lcItemName, False)
                        FitsDB.goFC.Execute(vSQL, 0)
                        DoEvents()
                        Cursor = Cursors.Default
                    End If
                End If
                ' Logs old and new type numbers, for example "[修改類別編號]Soup:3->5".
                lcMsg = "[修改類別編號]" & lcItemName & ":" & lcType & "->" & lcText
                WriteAPLog(App.EXEName, _T("MENU設定", ""), lcMsg, Nothing)
            Case FGITEM_ItemNo      '品項編號
                If CheckIntNum(lcText) = False Then   '鍵值檢查
                    MsgBox(_T("此欄位必須輸入數值", ""))
                    e.Cancel = True
                    Exit Sub
                End If
                lcSQL = "update MENUITEM set ItemNo = " & " " _
                      & "" & QuotStr(lcText, False)
                lcSQL = lcSQL & " , updDate  =  " + " " _
                              & "" & FitsDB.goFC.GetDateString
                lcSQL = lcSQL & " Where Rno = " + " " + lcKey
                FitsDB.goFC.Execute(lcSQL, 0)
            Case FGITEM_ItemName      '品項名稱
                ' The conversion runs before the checks, so the checks, the duplicate lookup and
                ' the saved name all use the converted text.
                If msWin10ConvJP = "Y" Then lcText = moConvJP.ConvU2B(lcText) 'for Win10
                ' In this case errors do not jump to ErrHand. Err.Number is tested after the
                ' MENUITEM update, and the handler is restored after the MATUSAGE update.
                On Error Resume Next
                If CheckCRLF(lcText) = False Then
                    lcMsg = _T("輸入內有跳行碼. 請檢查", "")
                    frmMsg.ShowMsg(lcMsg, "", False)
                    e.Cancel = True
                    Exit Sub
                End If
                If CheckTextInvE(lcText, lcBadChar) = False Then
                    lcMsg = _T("輸入內有特殊碼. 請檢查:", "") & lcBadChar
                    frmMsg.ShowMsg(lcMsg, "", False)
                    e.Cancel = True
                    Exit Sub
                End If
                '
                Dim lcType As String
                lcType = ValFS(fgItem.Item(e.Row, FGITEM_TypeNo))
                ' lcItemName is the old name because the cell is uncommitted. The cascaded updates
                ' below look for it.
                lcItemName = fgItem.Item(e.Row, FGITEM_ItemName)
                ' Looks for another row (RNo <> lcKey) with the same type number and the new name.
                ' Any hit cancels the edit.
                vSQL = "Select * From Menuitem "
                vSQL = vSQL & " WHERE TypeNo = " & lcType
                vSQL = vSQL & "   And ItemName = " & QuotStr(lcText, False)
                vSQL = vSQL & "   And RNo <> " & lcKey
                loItem = FitsDB.goFC.Execute(vSQL, 0)
                If loItem.EOF = False Then
                    lcMsg = _T("同類別內不能有相同名稱的項目, 請再試一次", "")
                    frmMsg.ShowMsg(lcMsg, "", False)
                    e.Cancel = True
                    Exit Sub
                End If
                vSQL = "UPDATE MENUITEM Set ItemName = " & QuotStr(lcText, False)
                vSQL = vSQL & " , UpdDate = " & gGetDate
                vSQL = vSQL & " WHERE RNo = " & lcKey
                FitsDB.goFC.Execute(vSQL, 0)
                ' A failed rename cancels the edit so the grid keeps the old name, and the
                ' cascades below are skipped.
                If Err.Number Then
                    lcMsg = _T("修改品項失敗, 請再試一次", "")
                    frmMsg.ShowMsg(lcMsg, "", False)
                    e.Cancel = True
                    Exit Sub
                End If
                ' Rows whose Remark cell is "AN" also rename the matching MENUNOTE remark under
                ' type mcAUTONOTE_TYPE.
                If fgItem.Item(e.Row, FGITEM_Remark) = "AN" Then
                    vSQL = "Update  MENUNOTE Set Remark = " & QuotStr(lcText, False)
                    vSQL = vSQL & " Where TypeNo =  " & ValFS(mcAUTONOTE_TYPE)
                    vSQL = vSQL & "   and Remark = " & QuotStr(lcItemName, False)
                    FitsDB.goFC.Execute(vSQL, 0)
                End If
                '
                Select Case fgItem.Item(e.Row, FGITEM_ItemType)
                    ' For item types S1, SN and MM, MENUITEM rows with TypeNo 10000 or more that
                    ' point to the old name through Remark are repointed to the new name.
                    Case "S1", "SN", "MM"
                        vSQL = "Update  MENUITEM Set Remark = " & QuotStr(lcText, False)
                        vSQL = vSQL & " Where TypeNo >= 10000 "
                        vSQL = vSQL & "   and Remark = " & QuotStr(lcItemName, False)
                        FitsDB.goFC.Execute(vSQL, 0)
                End Select
                ' The ItemName cell still holds the old name here, so the log reads old->new.
                lcMsg = "[修改品名]" & fgItem.Item(e.Row, FGITEM_ItemName) & "->" & lcText
                WriteAPLog(App.EXEName, _T("MENU設定", ""), lcMsg, Nothing)
                ' MATUSAGE rows are renamed by old name only, with no type filter.
                vSQL = "Update  MATUSAGE Set ItemName = " & QuotStr(lcText, False)
                vSQL = vSQL & " Where ItemName =  " & QuotStr(lcItemName, False)
                FitsDB.goFC.Execute(vSQL, 0)
                On Error GoTo ErrHand
            Case FGITEM_Price1      '單價
                ' IsNumeric accepts decimals such as "12.5", unlike CheckIntNum. ValFS then writes
                ' the value unquoted.
                If Not IsNumeric(lcText) Then
                    MsgBox(_T("此欄位必須輸入數值", ""))
                    e.Cancel = True
                    Exit Sub
                End If
                lcSQL = "update MENUITEM set Price1 = " & " " _
                      & "" & ValFS(lcText)
                lcSQL = lcSQL & " , updDate  =  " + " " _
                              & "" & FitsDB.goFC.GetDateString
                lcSQL = lcSQL & " Where Rno = " + " " + lcKey
                FitsDB.goFC.Execute(lcSQL, 0)
                lcMsg = "[修改單價]" & fgItem.Item(e.Row, FGITEM_ItemName) & "->" & lcText
                WriteAPLog(App.EXEName, _T("MENU設定", ""), lcMsg, Nothing)
            Case FGITEM_Price2
                If Not IsNumeric(lcText) Then
                    MsgBox(_T("此欄位必須輸入數值", ""))
                    e.Cancel = True
                    Exit Sub
                End If
                lcSQL = "update MENUITEM set Price2 = " & " " _
                      & "" & ValFS(lcText)
                lcSQL = lcSQL & " , updDate  =  " + " " _
                              & "" & FitsDB.goFC.GetDateString
                lcSQL = lcSQL & " Where Rno = " + " " + lcKey
                FitsDB.goFC.Execute(lcSQL, 0)
            Case FGITEM_Price3
                If Not IsNumeric(lcText) Then
                    MsgBox(_T("此欄位必須輸入數值", ""))
                    e.Cancel = True
                    Exit Sub
                End If
                lcSQL = "update MENUITEM set Price3 = " & " " _
                      & "" & ValFS(lcText)
                lcSQL = lcSQL & " , updDate  =  " _
                              & FitsDB.goFC.GetDateString
                lcSQL = lcSQL & " Where Rno = " + " " + lcKey
                FitsDB.goFC.Execute(lcSQL, 0)
            Case FGITEM_KPType      '廚房印表機
                ' Writing the upper-cased text back to EditText makes the grid commit what was
                ' saved; typing "a1" stores and shows "A1".
                lcText = UCase(lcText)
                lcSQL = "update MENUITEM set KPType = " & " " _
                      & "" & QuotStr(lcText, False)
                lcSQL = lcSQL & " , updDate  =  " + " " _
                              & "" & FitsDB.goFC.GetDateString
                lcSQL = lcSQL & " Where Rno = " + " " + lcKey
                FitsDB.goFC.Execute(lcSQL, 0)
                fgItem.EditText = lcText

            Case FGITEM_OpenCode      '開放代碼
                lcSQL = "update MENUITEM set OpenCode = " & " " _
                      & "" & QuotStr(lcText, False)
                lcSQL = lcSQL & " , updDate  =  " + " " _
                              & "" & FitsDB.goFC.GetDateString
                lcSQL = lcSQL & " Where Rno = " + " " + lcKey
                FitsDB.goFC.Execute(lcSQL, 0)
            Case FGITEM_ItemType      '品項類別
                ' ItemType is at most 2 characters. EditText is cleared before the edit is
                ' cancelled.
                If lcText.Length > 2 Then
                    lcMsg = _T("本欄位不能超過2碼. 請檢查", "")
                    frmMsg.ShowMsg(lcMsg, "", False)
                    fgItem.EditText = ""
                    e.Cancel = True
                    Exit Sub
                End If
                lcSQL = "update MENUITEM set ItemType = " & " " _
                      & "" & QuotStr(lcText, False)
                lcSQL = lcSQL & " , updDate  =  " + " " _
                              & "" & FitsDB.goFC.GetDateString
                lcSQL = lcSQL & " Where Rno = " + " " + lcKey
                FitsDB.goFC.Execute(lcSQL, 0)
                lcItemName = fgItem.Item(e.Row, FGITEM_ItemName)
                ' lcOldText is the value before the edit.
                lcMsg = "[修改品項類別]" & lcItemName & ":" & lcOldText & "->" & lcText
                WriteAPLog(App.EXEName, _T("MENU設定", ""), lcMsg, Nothing)
            ' The Remark, R1, R2 and R3 columns all share the MENUITEM Remark field unless
            ' mvCustItemRemark is empty and the Remark column itself is edited.
            Case FGITEM_Remark, FGITEM_R1, FGITEM_R2, FGITEM_R3     '備註
                If CheckCRLF(lcText) = False Then
                    lcMsg = _T("輸入內有跳行碼. 請檢查", "")
                    frmMsg.ShowMsg(lcMsg, "", False)
                    e.Cancel = True
                    Exit Sub
                End If
                ' Only that combination stores the text as it is. Every other case rebuilds the
                ' field as "Remark/R1/R2/R3".
                If lcCol = FGITEM_Remark And mvCustItemRemark = "" Then
                    lcSQL = "update MENUITEM set Remark = " & " " _
                          & "" & QuotStr(lcText, False)
                    lcSQL = lcSQL & " , updDate  =  " _
                                  & FitsDB.goFC.GetDateString
                    lcSQL = lcSQL & " Where Rno = " + " " + lcKey
                    FitsDB.goFC.Execute(lcSQL, 0)
                Else
                    Dim lcNEW As String
                    lcNEW = ""
                    Select Case lcCol
                        Case FGITEM_Remark
                            ' The edited part takes its slot and the other three come from the
                            ' row's cells. With cells "a","b","c","d", editing R2 to "x" saves
                            ' "a/b/x/d".
                            lcNEW = lcText & "/" & fgItem.Item(lcRow, FGITEM_R1) & "/" & fgItem.Item(lcRow, FGITEM_R2) & "/" & fgItem.Item(lcRow, FGITEM_R3)
                        Case FGITEM_R1
                            lcNEW = fgItem.Item(lcRow, FGITEM_Remark) & "/" & lcText & "/" & fgItem.Item(lcRow, FGITEM_R2) & "/" & fgItem.Item(lcRow, FGITEM_R3)
                        Case FGITEM_R2
                            lcNEW = fgItem.Item(lcRow, FGITEM_Remark) & "/" & fgItem.Item(lcRow, FGITEM_R1) & "/" & lcText & "/" & fgItem.Item(lcRow, FGITEM_R3)
                        Case FGITEM_R3
                            lcNEW = fgItem.Item(lcRow, FGITEM_Remark) & "/" & fgItem.Item(lcRow, FGITEM_R1) & "/" & fgItem.Item(lcRow, FGITEM_R2) & "/" & lcText
                    End Select
                    vSQL = "UPDATE MENUITEM Set Remark = " & QuotStr(lcNEW, False)
                    vSQL = vSQL & " , UpdDate = " & FitsDB.goFC.GetDateString
                    vSQL = vSQL & " WHERE RNo = " & lcKey
                    ' This update goes through bmADODB.gCnt instead of FitsDB.goFC.
                    bmADODB.gCnt.Execute(vSQL)
                End If
            Case FGITEM_ItemCode     '品項代碼
                If CheckCRLF(lcText) = False Then
                    lcMsg = _T("輸入內有跳行碼. 請檢查", "")
                    frmMsg.ShowMsg(lcMsg, "", False)
                    e.Cancel = True
                    Exit Sub
                End If
                lcSQL = "update MENUITEM set ItemCode = " & " " _
                      & "" & QuotStr(lcText, False)
                lcSQL = lcSQL & " , updDate  =  " + " " _
                              & "" & FitsDB.goFC.GetDateString
                lcSQL = lcSQL & " Where Rno = " + " " + lcKey
                FitsDB.goFC.Execute(lcSQL, 0)
            Case FGITEM_CtrlFlag
                lcSQL = "update MENUITEM set CtrlFlag = " & " " _
                      & "" & QuotStr(lcText, False)
                lcSQL = lcSQL & " , updDate  =  " + " " _
                              & "" & FitsDB.goFC.GetDateString
                lcSQL = lcSQL & " Where Rno = " + " " + lcKey
                FitsDB.goFC.Execute(lcSQL, 0)

            Case FGITEM_AvailTime     '供應時間
                lcSQL = "update MENUITEM set AvailTime = " & " " _
                      & "" & QuotStr(lcText, False)
                lcSQL = lcSQL & " , updDate  =  " + " " _
                              & "" & FitsDB.goFC.GetDateString
                lcSQL = lcSQL & " Where Rno = " + " " + lcKey
                FitsDB.goFC.Execute(lcSQL, 0)
            Case FGITEM_AvailQty     '供應量
                ' AvailQty is checked as an integer but is written quoted through QuotStr.
                If CheckIntNum(lcText) = False Then   '鍵值檢查
                    MsgBox(_T("此欄位必須輸入數值", ""))
                    e.Cancel = True
                    Exit Sub
                End If
                lcSQL = "update MENUITEM set AvailQty = " & " " _
                      & "" & QuotStr(lcText, False)
                lcSQL = lcSQL & " , updDate  =  " + " " _
                              & "" & FitsDB.goFC.GetDateString
                lcSQL = lcSQL & " Where Rno = " + " " + lcKey
                FitsDB.goFC.Execute(lcSQL, 0)

            Case FGITEM_ImgFile     '圖檔
                If CheckCRLF(lcText) = False Then
                    lcMsg = _T("輸入內有跳行碼. 請檢查", "")
                    frmMsg.ShowMsg(lcMsg, "", False)
                    e.Cancel = True
                    Exit Sub
                End If
                lcSQL = "update MENUITEM set ImgFile = " & " " _
                      & "" & QuotStr(lcText, False)
                lcSQL = lcSQL & " , updDate  =  " + " " _
                              & "" & FitsDB.goFC.GetDateString
                lcSQL = lcSQL & " Where Rno = " + " " + lcKey
                FitsDB.goFC.Execute(lcSQL, 0)
            Case FGITEM_FileDate, FGITEM_UpdDate     'UpDate
        End Select
        ' Reached after any case that did not exit, including unlisted columns. It reloads the row
        ' so the UpdDate cell matches the value the database now holds.
        lcSQL = "select * from MENUITEM"
        lcSQL = lcSQL & " Where Rno = " + " " + lcKey
        loItem = FitsDB.goFC.Execute(lcSQL, 0)
        fgItem.Item(lcRow, FGITEM_UpdDate) = loItem.Item("UpdDate")
ExitSub:
        On Error Resume Next
        Exit Sub
ErrHand:
        ' ErrorProc gets the handler name. The edit is not cancelled, so the grid keeps the new
        ' text.
        Call ErrorProc("fgItem_ValidateEdit")
        GoTo ExitSub
        Resume Next
    End Sub
    ''' <summary>
    ''' Cancelling BeforeEdit makes the key, type and date columns of the note grid read-only.
    ''' </summary>
    Private Sub fgNote_BeforeEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgNote.BeforeEdit
        On Error GoTo ErrHand
        Select Case e.Col
            Case FGNOTE_RNo, FGNOTE_TypeNo, FGNOTE_FileDate, FGNOTE_UpdDate
                e.Cancel = True
        End Select
ExitSub:
        On Error Resume Next
        Exit Sub
ErrHand:
        Call ErrorProc("fgNote_BeforeEdit")
        GoTo ExitSub
        Resume Next
    End Sub

    ''' <summary>
    ''' Unlike the item grid, this handler does not compare the new text with lcOldText. Committing
    ''' unchanged text still writes the row and refreshes updDate.
    ''' </summary>
    Private Sub fgNote_ValidateEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles fgNote.ValidateEdit
        On Error GoTo ErrHand
        Dim lcCol, lcRow As Integer
        Dim loItem As FitsRS, lcText As String, lcKey, lcOldText As String, lcSQL As String
        Dim lcMsg As String
        lcCol = e.Col : lcRow = e.Row
        lcText = fgNote.EditText
        lcOldText = fgNote.Item(e.Row, e.Col)
        lcKey = fgNote.Item(e.Row, FGNOTE_RNo)
        lcMsg = lcCol & "," & lcRow & "," & lcText & "," & lcKey
        lblMsg.Text = lcMsg
        Select Case lcCol
            Case FGNOTE_RNo

            Case FGNOTE_TypeNo      '品項編號

            Case FGNOTE_ListNo      '單位名稱
                ' ListNo must pass CheckIntNum, but it is stored quoted.
                If CheckIntNum(lcText) = False Then   '鍵值檢查
                    MsgBox(_T("此欄位必須輸入數值", ""))
                    e.Cancel = True
                    Exit Sub
                End If
                lcSQL = "update MENUNOTE set ListNo" & " =" & QuotStr(lcText, False)
                lcSQL = lcSQL & " , updDate  =  " + " " _
                              & "" & FitsDB.goFC.GetDateString
                lcSQL = lcSQL & " Where Rno = " + " " + lcKey
                FitsDB.goFC.Execute(lcSQL, 0)
            Case FGNOTE_ItemNote      '單位內容
                ' The conversion runs before the line-break check, so the converted text is what
                ' gets checked and saved.
                If msWin10ConvJP = "Y" Then lcText = moConvJP.ConvU2B(lcText) 'for Win10
                If CheckCRLF(lcText) = False Then
                    lcMsg = _T("輸入內有跳行碼. 請檢查", "")
                    frmMsg.ShowMsg(lcMsg, "", False)
                    e.Cancel = True
                    Exit Sub
                End If
                lcSQL = "update MENUNOTE set ItemNote" & " = " & " " _
                      & "" & QuotStr(lcText, False)
                lcSQL = lcSQL & " , updDate  =  " + " " _
                              & "" & FitsDB.goFC.GetDateString
                lcSQL = lcSQL & " Where Rno = " + " " + lcKey
                FitsDB.goFC.Execute(lcSQL, 0)

            Case FGNOTE_Remark      '備註
                If CheckCRLF(lcText) = False Then
                    lcMsg = _T("輸入內有跳行碼. 請檢查", "")
                    frmMsg.ShowMsg(lcMsg, "", False)
                    e.Cancel = True
                    Exit Sub
                End If
                lcSQL = "update MENUNOTE set Remark" & " = " & " " _
                      & "" & QuotStr(lcText, False)
                lcSQL = lcSQL & " , updDate  =  " + " " _
                              & "" & FitsDB.goFC.GetDateString
                lcSQL = lcSQL & " Where Rno = " + " " + lcKey
                FitsDB.goFC.Execute(lcSQL, 0)

            Case FGNOTE_FileDate, FGNOTE_UpdDate     'UpDate
        End Select
        ' Reloads the note row so the UpdDate cell shows the stored timestamp, also for columns
        ' that saved nothing.
        lcSQL = "select * from MENUNOTE"
        lcSQL = lcSQL & " Where Rno = " + " " + lcKey
        loItem = FitsDB.goFC.Execute(lcSQL, 0)
        fgNote.Item(lcRow, FGNOTE_UpdDate) = loItem.Item("UpdDate")
ExitSub:
        On Error Resume Next
        Exit Sub
ErrHand:
        ' Errors are reported through ErrorProc without cancelling the edit.
        Call ErrorProc("fgNote_ValidateEdit")
        GoTo ExitSub
        Resume Next
    End Sub

End Class
