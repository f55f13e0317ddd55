' Lets the user edit, add and delete menu categories in fgMenu and menu items in fgItem, writing
' each change straight to the MENUTYPE, MENUITEM and MENUNOTE tables through goFC.Execute. A
' category edit is checked per column, stored with a new update date, and then the row's date cell
' is read back from MENUTYPE. Deleting a category clears the linked notes and sub-items first,
' then the category's items and notes, then the category row. Adding an item takes the next item
' number in the selected category and reloads fgItem. Each event handler routes errors through
' ErrorProc and then runs its ExitProc cleanup, so any statements after the failing one are
' skipped.
Imports ADODB
Imports C1.Win.C1FlexGrid
Imports C1.Win.C1FlexGrid.Classic

Partial Public Class fmAP103
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Column index of the update-date cell in fgItem, used by fgItem_BeforeEdit to block editing
    ''' that column.
    ''' </summary>
    Private Const FGITEM_UpdDate As Integer = 20

    ''' <summary>
    ''' Runs before an edited fgMenu cell is committed. If the text changed, it writes the matching
    ''' MENUTYPE column for the row's Rno. Setting e.Cancel rejects the input and keeps the cell's
    ''' old value.
    ''' </summary>
    Private Sub fgMenu_ValidateEdit(sender As Object, e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles fgMenu.ValidateEdit
        On Error GoTo ErrorHandler
        Dim lsSQL As String
        Dim lsKey As String
        Dim loRR As FitsRS
        Dim lnCol As Integer
        Dim lnRow As Integer
        Dim lsValue As String
        Dim lsOldValue As String
        Dim lsRno As String
        lnCol = e.Col
        lnRow = e.Row
        lsValue = fgMenu.EditText
        lsOldValue = fgMenu(e.Row, e.Col)

        lsRno = fgMenu(e.Row, FGMENU_Rno)
        ' Shows column, row, new text and Rno in lblMsg. For example, editing row 3 to "15" where
        ' Rno is 7 shows "<col>,3,15,7".
        lsKey = lnCol & "," & lnRow & "," & lsValue & "," & lsRno
        lblMsg.Text = lsKey

        ' An unchanged value skips both the database write and the UpdDate refresh below.
        If lsOldValue = lsValue Then
            GoTo ExitProc
        End If
        ' SqlNumber normalises Rno, so "0007" becomes "7". A non-numeric Rno raises an error here,
        ' before any UPDATE is run.
        lsRno = SqlNumber(lsRno)
        Dim lsAPLogMsg As String

        ' The Rno case has no body, so editing it writes nothing but still falls through to the
        ' UpdDate reread.
        Select Case e.Col
            Case FGMENU_Rno '序號

            Case FGMENU_TypeNo '類別號
                If CheckIntNum(lsValue) = False Then
                    MsgBox(_T("此欄位必須輸入數值"))
                    e.Cancel = True
                    GoTo ExitProc
                End If

                ' A new type number is written to the category, and then every MENUITEM and
                ' MENUNOTE row that carried the old number is moved to the new one, so they stay
                ' attached to the category.
                lsSQL = "update MENUTYPE set TypeNo =  " & QuotStr(lsValue)
                lsSQL = lsSQL & " , updDate  =   " & goFC.GetDateString
                lsSQL = lsSQL & " Where Rno =  " & lsRno
                goFC.Execute(lsSQL)

                lsSQL = "update MENUItem set TypeNo =  " & QuotStr(lsValue)
                ' lsOldValue goes through SqlNumber. An empty or non-numeric old value therefore
                ' raises an error after the MENUTYPE row is already updated.
                lsSQL = lsSQL & " Where TypeNo =  " & SqlNumber(lsOldValue)
                goFC.Execute(lsSQL)

                lsSQL = "update MENUNote set TypeNo =  " & QuotStr(lsValue)
                lsSQL = lsSQL & " Where TypeNo =  " & SqlNumber(lsOldValue)
                goFC.Execute(lsSQL)

                ' Only type number and type name changes are written to the application log. Price
                ' captions, remark and discount edits are not logged.
                lsAPLogMsg = "[修改類別編號]" & lsOldValue & "->" & lsValue
                WriteAPLog(App.EXEName, _T("MENU設定"), lsAPLogMsg)

            Case FGMENU_TypeName '名稱
                ' The conversion runs before the line-break check and the write. The stored and
                ' logged new name is the converted text, while lsOldValue stays as the grid showed
                ' it.
                If msWin10ConvJP = "Y" Then lsValue = moConvJP.ConvU2B(lsValue) '20150427 for Win10
                ' CheckCRLF returning False means the text holds a line break. The edit is refused
                ' with a message and the cell keeps its old value.
                If CheckCRLF(lsValue) = False Then
                    lsAPLogMsg = _T("輸入內有跳行碼. 請檢查")
                    frmMsg.ShowMsg(lsAPLogMsg)
                    e.Cancel = True
                    GoTo ExitProc
                End If

                lsSQL = "update MENUTYPE set TypeName = " & QuotStr(lsValue)
                lsSQL = lsSQL & " , updDate  =   " & goFC.GetDateString
                lsSQL = lsSQL & " Where Rno =  " & lsRno
                goFC.Execute(lsSQL)

                lsAPLogMsg = "[修改類別名稱]" & lsOldValue & "->" & lsValue
                WriteAPLog(App.EXEName, _T("MENU設定"), lsAPLogMsg)

            Case FGMENU_Price1Cap 'Pric1

                If CheckCRLF(lsValue) = False Then
                    lsAPLogMsg = _T("輸入內有跳行碼. 請檢查")
                    frmMsg.ShowMsg(lsAPLogMsg)
                    e.Cancel = True
                    GoTo ExitProc
                End If

                lsSQL = "update MENUTYPE set Price1Cap =  " & QuotStr(lsValue)
                lsSQL = lsSQL & " , updDate  =   " & goFC.GetDateString
                lsSQL = lsSQL & " Where Rno =  " & lsRno
                goFC.Execute(lsSQL)

            Case FGMENU_Price2Cap 'Pric2

                If CheckCRLF(lsValue) = False Then
                    lsAPLogMsg = _T("輸入內有跳行碼. 請檢查")
                    frmMsg.ShowMsg(lsAPLogMsg)
                    e.Cancel = True
                    GoTo ExitProc
                End If

                lsSQL = "update MENUTYPE set Price2Cap =  " & QuotStr(lsValue)
                lsSQL = lsSQL & " , updDate  =   " & goFC.GetDateString
                lsSQL = lsSQL & " Where Rno =  " & lsRno
                goFC.Execute(lsSQL)

            Case FGMENU_Price3Cap

                If CheckCRLF(lsValue) = False Then
                    lsAPLogMsg = _T("輸入內有跳行碼. 請檢查")
                    frmMsg.ShowMsg(lsAPLogMsg)
                    e.Cancel = True
                    GoTo ExitProc
                End If

                lsSQL = "update MENUTYPE set Price3Cap =  " & QuotStr(lsValue)
                lsSQL = lsSQL & " , updDate  =   " & goFC.GetDateString
                lsSQL = lsSQL & " Where Rno =  " & lsRno
                goFC.Execute(lsSQL)

            Case FGMENU_Remark '說明

                If CheckCRLF(lsValue) = False Then
                    lsAPLogMsg = _T("輸入內有跳行碼. 請檢查")
                    frmMsg.ShowMsg(lsAPLogMsg)
                    e.Cancel = True
                    GoTo ExitProc
                End If

                lsSQL = "update MENUTYPE set Remark =  " & QuotStr(lsValue)
                lsSQL = lsSQL & " , updDate  =   " & goFC.GetDateString
                lsSQL = lsSQL & " Where Rno =  " & lsRno
                goFC.Execute(lsSQL)

            ' Discount must pass the same integer check as the type number, yet it is written as a
            ' quoted string.
            Case FGMENU_discount '折扣

                If CheckIntNum(lsValue) = False Then
                    MsgBox(_T("此欄位必須輸入數值"))
                    e.Cancel = True
                    GoTo ExitProc
                End If

                lsSQL = "update MENUTYPE set discount =  " & QuotStr(lsValue)
                lsSQL = lsSQL & " , updDate  =   " & goFC.GetDateString
                lsSQL = lsSQL & " Where Rno =  " & lsRno
                goFC.Execute(lsSQL)

        End Select
        ' Reads the row back so the grid shows the update date that goFC.GetDateString put into
        ' the statement.
        lsSQL = "select * from MENUTYPE "
        lsSQL = lsSQL & " Where Rno =  " & lsRno
        loRR = goFC.Execute(lsSQL)

        fgMenu(lnRow, FGMENU_upddate) = loRR("UpdDate")

ExitProc:
        ' Resume Next during cleanup keeps an error at exit from re-entering ErrorHandler.
        On Error Resume Next
        Exit Sub

ErrorHandler:
        ErrorProc("fgMenu_ValidateEdit")
        Resume ExitProc
    End Sub

    ''' <summary>
    ''' Deletes the selected category after confirmation: the dependent notes and sub-items first,
    ''' then its items and notes, then the MENUTYPE row, and finally the grid row.
    ''' </summary>
    Private Sub cmdDelMenutype_Click(sender As Object, e As System.EventArgs) Handles cmdDelMenutype.Click
        On Error GoTo ErrorHandler
        Dim loRR As FitsRS
        Dim lsSQL As String
        Dim lnRow As Integer
        Dim lsRno As String
        Dim lsTypeNo As String
        Dim lsTypeName As String
        Dim lsConsMsg As String
        Dim lsItemName As Object
        Dim lsNoteRemark As Object
        Dim lsItemType As Object
        Dim lsAPLogMsg As String
        lnRow = fgMenu.Row
        lsRno = fgMenu(fgMenu.Row, FGMENU_Rno)
        lsTypeNo = fgMenu(fgMenu.Row, FGMENU_TypeNo)
        lsTypeName = fgMenu(fgMenu.Row, FGMENU_TypeName)
        lsConsMsg = ""
        lsConsMsg = lsConsMsg & _T("類別") & ":" & lsTypeNo
        lsConsMsg = lsConsMsg & "/" & lsTypeName & vbCrLf
        lsConsMsg = lsConsMsg & _T("確定要刪除嗎?")
        If frmSure.ShowMsg(lsConsMsg) = False Then
            GoTo ExitProc
        End If

        Me.Cursor = Cursors.WaitCursor
        bmBase.DoEvents()

        lsAPLogMsg = _T("刪除") & ":MenuType " & lsTypeNo & ", " & lsTypeName
        ' The log entry is written before any delete, so it is recorded even if a later statement
        ' fails.
        WriteAPLog(App.EXEName, "cmdDelMenuType", lsAPLogMsg)

        '20161202 刪除分類同步刪除自訂備註--str
        vSQL = "Select * From MenuItem Where TypeNo = " & SqlNumber(lsTypeNo)
        loRR = goFC.Execute(vSQL)
        ' Walks the category's items while they still exist. Their names are needed to find the
        ' linked rows, which is why the item delete comes after this loop.
        Do While loRR.EOF = False
            lsItemName = loRR("ItemName") & ""
            lsNoteRemark = loRR("Remark") & ""
            lsItemType = loRR("ItemType") & ""

            ' An item whose Remark is "AN" owns notes in the mcAUTONOTE_TYPE category whose Remark
            ' equals the item's name.
            If lsNoteRemark = "AN" Then
                vSQL = "Delete From MENUNOTE "
                vSQL = vSQL & " Where TypeNo =  " & ValFS(mcAUTONOTE_TYPE)
                vSQL = vSQL & "   and Remark = " & QuotStr(lsItemName)
                goFC.Execute(vSQL)
            End If

            ' Items of type S1, SN or MM are linked by name to MENUITEM rows with TypeNo 10000 or
            ' above whose Remark holds that name. Those rows are removed.
            Select Case lsItemType
                Case "S1", "SN", "MM"
                    vSQL = "Delete From MENUITEM "
                    vSQL = vSQL & " Where TypeNo >= 10000 "
                    vSQL = vSQL & "   and Remark = " & QuotStr(lsItemName)
                    goFC.Execute(vSQL)
            End Select

            loRR.MoveNext()
        Loop
        '--end
        vSQL = "DELETE FROM MENUITEM "
        vSQL = vSQL & " WHERE TypeNo = " & SqlNumber(lsTypeNo)
        goFC.Execute(vSQL)

        vSQL = "DELETE FROM MENUNOTE "
        vSQL = vSQL & " WHERE TypeNo = " & SqlNumber(lsTypeNo)
        goFC.Execute(vSQL)

        ' The category row is removed last, by its RNo rather than by its type number.
        vSQL = "DELETE FROM MENUTYPE "
        vSQL = vSQL & " WHERE RNo = " & SqlNumber(lsRno)
        goFC.Execute(vSQL)

        fgMenu.RemoveItem(fgMenu.Row)
        fgMenu.Row = 0
        ' Keeps the selection on the same index when possible. Deleting row 4 of a 5-row grid
        ' leaves Rows at 4, so row 3 is selected.
        If lnRow > fgMenu.Rows - 1 Then
            fgMenu.Row = fgMenu.Rows - 1
        Else
            fgMenu.Row = lnRow
        End If

ExitProc:
        On Error Resume Next
        Me.Cursor = Cursors.Default
        fgMenu.Focus()
        Exit Sub

ErrorHandler:
        ErrorProc("cmdDelMenutype_Click")
        Resume ExitProc

    End Sub


    ''' <summary>
    ''' Appends an item to the selected category using the next ItemNo within that category. If the
    ''' maximum is 7, the new item is number 8, named "品項8", with price 0 and KpType "K".
    ''' </summary>
    Private Sub cmdAddMenuItem_Click(sender As Object, e As System.EventArgs) Handles cmdAddMenuItem.Click
        On Error GoTo ErrorHandler
        Dim lsType As String
        Dim lsItemNo As String
        Dim loRR As FitsRS
        lsType = SqlNumber(fgMenu(fgMenu.Row, FGMENU_TypeNo))
        lsItemNo = ""
        'Get 該類別最大項序號
        vSQL = "select max(ItemNo) as maxNO FROM MENUITEM where TypeNo = " & lsType
        loRR = goFC.Execute(vSQL)
        ' For an empty category, MAX returns a row holding null. loRR(0) & "" then gives "", Val
        ' gives 0, and the Else branch falls back to "1".
        If loRR.EOF Then
            lsItemNo = "1"
        Else
            lsItemNo = loRR(0) & ""
            If Val(lsItemNo) > 0 Then
                lsItemNo = Val(lsItemNo) + 1
            Else
                lsItemNo = "1"
            End If
        End If
        vSQL = "Insert Into MenuItem ( TypeNo , ItemNo , ItemName , Price1 , Kptype, itemtype, ctrlflag, remark  ) values ("
        vSQL = vSQL & lsType
        vSQL = vSQL & " , " & lsItemNo
        vSQL = vSQL & " , " & QuotStr(_T("品項") & lsItemNo)
        vSQL = vSQL & " , 0"
        vSQL = vSQL & " , " & QuotStr("K")
        vSQL = vSQL & " , '', '', '' )"
        goFC.Execute(vSQL)
        vSQL = msSQLMenuItem
        vSQL = vSQL & " Where TypeNo = " & lsType
        vSQL = vSQL & " order by itemno "
        FGLoad(fgItem, vSQL)
        fgItem.AutoSize(0, fgItem.Cols - 1)
        ' When mvCustItemRemark is set, every reload has to re-run SplitItemRemark on each data
        ' row.
        If mvCustItemRemark <> "" Then
            For lnR As Integer = 1 To fgItem.Rows - 1
                SplitItemRemark(lnR)
            Next
        End If
        fgItem.Row = fgItem.Rows - 1

ExitProc:
        On Error Resume Next
        fgItem.Focus()
        Exit Sub

ErrorHandler:
        ErrorProc("cmdAddMenuItem_Click")
        Resume ExitProc

    End Sub

    ''' <summary>
    ''' Deletes every selected fgItem row after a confirmation. The message names the current row's
    ''' item and adds a count when more than one row is selected.
    ''' </summary>
    Private Sub cmdDelMenuItem_Click(sender As Object, e As System.EventArgs) Handles cmdDelMenuItem.Click
        On Error GoTo ErrorHandler
        Dim lsConsMsg As String
        Dim lsRno As String
        Dim lnRow As Integer
        Dim lnI As Integer
        Dim lnCnt As Integer
        lnRow = fgItem.Row
        If fgItem.Row < 1 Then
            GoTo ExitProc
        End If

        If fgItem.SelectedRows < 1 Then
            GoTo ExitProc
        End If
        lsConsMsg = ""
        lsConsMsg = lsConsMsg & _T("確定要刪除選取資料嗎?")
        lsConsMsg = lsConsMsg & vbCrLf & "=>" & fgItem(lnRow, FGITEM_ItemName) '20160414 確認刪除內容
        If fgItem.SelectedRows > 1 Then
            lsConsMsg = lsConsMsg & _T("(共") & fgItem.SelectedRows & _T("筆)")
        End If
        If frmSure.ShowMsg(lsConsMsg) = False Then
            GoTo ExitProc
        End If
        ' Hiding the button blocks a second click during the deletes. ExitProc shows it again even
        ' after an error.
        cmdDelMenuItem.Visible = False
        bmBase.DoEvents()

        lnCnt = 0
        ' Goes from the bottom up, so RemoveItem does not shift rows still to be visited. A row
        ' with an empty RNo is only removed from the grid, but it is still counted.
        For lnI = fgItem.Rows - 1 To 1 Step -1
            If fgItem.IsSelected(lnI) Then
                lsRno = fgItem(lnI, FGITEM_RNo)
                If lsRno <> "" Then
                    vSQL = "Delete From MenuItem Where RNo = " & SqlNumber(lsRno)
                    goFC.Execute(vSQL)
                End If
                fgItem.RemoveItem(lnI)
                lnCnt = lnCnt + 1

            End If
        Next lnI

        ' Same clamping as in the category delete: the old index if it still exists, otherwise the
        ' last row.
        fgItem.Row = 0
        If lnRow > fgItem.Rows - 1 Then
            fgItem.Row = fgItem.Rows - 1
        Else
            fgItem.Row = lnRow
        End If

        lsConsMsg = _T("共刪除資料筆數:") & lnCnt
        DisplblMsg(lblMsg, lsConsMsg)

ExitProc:
        On Error Resume Next
        cmdDelMenuItem.Visible = True
        fgItem.Focus()
        bmBase.DoEvents()
        Exit Sub

ErrorHandler:
        ErrorProc("cmdDelMenuItem_Click")
        Resume ExitProc

    End Sub

    ''' <summary>
    ''' Cancels editing before it starts for columns that must not change. Other columns stay
    ''' editable unless the gvCustApp rule below applies.
    ''' </summary>
    Private Sub fgItem_BeforeEdit(sender As Object, e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgItem.BeforeEdit
        On Error GoTo ErrorHandler

        Select Case e.Col
            ' The key column and the two date columns are never editable.
            Case FGITEM_RNo, FGITEM_FileDate, FGITEM_UpdDate
                e.Cancel = True
                GoTo ExitProc
        End Select

        Select Case gvCustApp
            ' For this installation only the available time and quantity stay editable.
            Case "DORRALIO"
                Select Case e.Col
                    ' This empty case leaves e.Cancel unset, which is what keeps these two columns
                    ' editable.
                    Case FGITEM_AvailQty, FGITEM_AvailTime
                    Case Else
                        e.Cancel = True
                End Select
        End Select

ExitProc:
        On Error Resume Next
        Exit Sub

ErrorHandler:
        ErrorProc("fgItem_BeforeEdit")
        Resume ExitProc

    End Sub
    ''' <summary>
    ''' Parses with the invariant culture and writes back without grouping. Sign, thousands
    ''' separators and decimals are accepted, so "1,234.50" becomes "1234.50". Empty or non-numeric
    ''' text throws, as does a value outside the Decimal range.
    ''' </summary>
    Private Function SqlNumber(ByVal psValue As String) As String
        Return Decimal.Parse(psValue, System.Globalization.NumberStyles.Number, System.Globalization.CultureInfo.InvariantCulture).ToString(System.Globalization.CultureInfo.InvariantCulture)
    End Function

    'psText 要check 的資料
    'psChar 傳回的不合法字元
    Function CheckTextInvE(ByVal psText As String, ByRef psChar As String) As Boolean
        ' Tests the characters one at a time in this order: ' < > : " &. It reports the first one
        ' found in that order, not the first by position, so "a&b'c" gives "'". It returns True
        ' only when none is present, and then psChar is left unchanged.
        On Error GoTo ErrorHandler

        Dim lnP As Integer
        ' The result starts False, so the error path also returns False.
        CheckTextInvE = False
        lnP = InStr(1, psText, "'")
        If lnP >= 1 Then
            psChar = "'"
        Else
            lnP = InStr(1, psText, "<")
            If lnP >= 1 Then
                psChar = "<"
            Else
                lnP = InStr(1, psText, ">")
                If lnP >= 1 Then
                    psChar = ">"
                Else
                    lnP = InStr(1, psText, ":")
                    If lnP >= 1 Then
                        psChar = ":"
                    Else
                        lnP = InStr(1, psText, Chr(34)) '"
                        If lnP >= 1 Then
                            psChar = Chr(34) '"
                        Else
                            lnP = InStr(1, psText, "&")
                            If lnP >= 1 Then
                                psChar = "&"
                            Else
                                CheckTextInvE = True
                            End If
                        End If
                    End If
                End If
            End If
        End If

ExitProc:
        On Error Resume Next
        Exit Function

ErrorHandler:
        ErrorSave("CheckTextInvE")
        Resume ExitProc
End Function
End Class
