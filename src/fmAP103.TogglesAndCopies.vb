Partial Public Class fmAP103
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Column index of the file date. cmdCopyAll uses it as the exclusive upper limit of copyable
    ''' columns, so only columns from FGITEM_Price1 up to 18 can be copied down.
    ''' </summary>
    Private Const FGITEM_FileDate As Integer = 19

    ''' <summary>
    ''' Toggles an item between its normal and hidden position by shifting ItemNo by 900. For
    ''' example, 5 becomes 905 and 905 becomes 5; any value of 900 or more is treated as hidden, so
    ''' 900 goes back to 0.
    ''' </summary>
    Private Sub cmdHideItem_Click(sender As Object, e As System.EventArgs) Handles cmdHideItem.Click
        Dim vRecAffected As Integer
        Dim vItemNo As Integer, vNewItemNo As Integer
        Dim vRNo As Integer
        Dim vMsg As String = ""
        Dim vMsgCode As String = ""

        On Error GoTo ErrHand
        '品項隱藏，將排序 No + 900  
        If fgItem.Row >= 1 Then
            vRNo = Val(fgItem(fgItem.Row, FGITEM_RNo))
            vItemNo = Val(fgItem(fgItem.Row, FGITEM_ItemNo))
            If vItemNo < 900 Then
                vNewItemNo = vItemNo + 900
            Else
                vNewItemNo = vItemNo - 900
            End If
            vSQL = "UPDATE MENUITEM Set ItemNo = " & vNewItemNo
            vSQL &= " , UpdDate = " & goFC.GetDateString
            vSQL &= " WHERE RNo = " & vRNo
            ' The grid is changed only when the update matched a row. UpdDate is then read back
            ' from MENUITEM, so the grid shows the stored value rather than the string that was
            ' sent.
            goFC.Execute(vSQL, vRecAffected)                                                                      '0171-20120726
            If vRecAffected > 0 Then
                fgItem.Item(fgItem.Row, FGITEM_ItemNo) = vNewItemNo
                vSQL = "Select UpdDate From MENUITEM "
                vSQL &= " WHERE RNo = " & vRNo
                With goFC.Execute(vSQL)                                                                           '0171-20120726
                    fgItem.Item(fgItem.Row, FGITEM_UpdDate) = .Item("UpdDate")
                End With
            End If
        End If

ExitHere:
        ' From here errors are ignored, so focus goes back to the ItemNo column both after success
        ' and after an error.
        On Error Resume Next
        fgItem.Col = FGITEM_ItemNo
        fgItem.Focus()
        Exit Sub
ErrHand:
        ErrorProc("cmdHideItem_Click")
        GoTo ExitHere
        Resume Next
    End Sub

    ''' <summary>
    ''' Toggles the kitchen type by adding or removing a leading "-". For example, "K" becomes "-K"
    ''' and "-K" becomes "K". The new value is saved, reported to GoMenu.exe, and optionally copied
    ''' to items with the same name in other categories.
    ''' </summary>
    Private Sub cmdKPoff_Click(sender As Object, e As System.EventArgs) Handles cmdKPoff.Click
        Dim vRecAffected As Integer
        Dim vRNo As Integer
        Dim vItemName As String
        Dim vKPType As String
        Dim vMsg As String = ""
        Dim vMsgCode As String = ""
        Dim vFile As String

        On Error GoTo ErrHand
        If fgItem.Row >= 1 Then

            vKPType = fgItem(fgItem.Row, FGITEM_KPType)
            ' Checks the value read from the grid, so the new value is the opposite of the current
            ' one.
            If LeftFS(vKPType, 1) = "-" Then
                vKPType = Mid(vKPType, 2)
            Else
                vKPType = "-" & vKPType
            End If
            vRNo = Val(fgItem(fgItem.Row, FGITEM_RNo))
            vSQL = "UPDATE MENUITEM Set KPtype = " & QuotStr(vKPType)
            vSQL &= " , UpdDate = " & goFC.GetDateString
            vSQL &= " WHERE RNo = " & vRNo
            goFC.Execute(vSQL, vRecAffected)                                                                              '0171-20120726
            If vRecAffected > 0 Then
                fgItem.Item(fgItem.Row, FGITEM_KPType) = vKPType
                vSQL = "Select UpdDate From MENUITEM "
                vSQL &= " WHERE RNo = " & vRNo
                With goFC.Execute(vSQL)                                                                                   '0171-20120726
                    fgItem.Item(fgItem.Row, FGITEM_UpdDate) = .Item("UpdDate")
                End With
            End If
            ' The name is read after the update and is used both for the GoMenu.exe command and
            ' for matching same-named items below.
            vItemName = fgItem(fgItem.Row, FGITEM_ItemName)

            '20130821 若有Export檔案, 要通知POS
            vFile = "C:\GoBK\GoMenu.exe"
            ' The notice is sent whenever GoMenu.exe exists, even if the database update above
            ' matched no row. A new value starting with "-" sends "stop" and anything else sends
            ' "unstop".
            If FileExists(vFile) Then
                If LeftFS(vKPType, 1) = "-" Then
                    vMsg = "暫停銷售上傳雲端平台,品名:" & vItemName
                    StartProg(vFile, "stop " & QuotStrDQ(vItemName))
                    WriteLog(vMsg)
                    DisplblMsg(lblMsg, vMsg)
                Else
                    vMsg = "取消暫停銷售上傳雲端平台,品名:" & vItemName
                    StartProg(vFile, "unstop " & QuotStrDQ(vItemName))
                    WriteLog(vMsg)
                    DisplblMsg(lblMsg, vMsg)
                End If
            End If

            '20150812 詢問其它類別的相同品項是否要一併調整
            vSQL = "Select * from MenuItem "
            vSQL &= " Where ItemName = " & QuotStr(vItemName)
            vSQL &= "   And Rno <>  " & vRNo
            With goFC.Execute(vSQL)                '0171-20120726
                If Not .EOF Then
                    vMsg = _T("是否要一併調整存在其它類別的相同品項,新送廚別:") & vKPType
                    If frmSure.ShowMsg(vMsg, "") = True Then
                        ' The lookup recordset is closed before the bulk update runs. Only the
                        ' database is changed for those other rows; the grid keeps its displayed
                        ' values for them.
                        .Close()
                        vSQL = "UPDATE MENUITEM Set KPType = " & QuotStr(vKPType)
                        vSQL &= " , UpdDate = " & goFC.GetDateString
                        vSQL &= " Where ItemName = " & QuotStr(vItemName)
                        vSQL &= "   And Rno <>  " & vRNo
                        goFC.Execute(vSQL, vRecAffected)                                                          '0171-20120726
                    End If
                End If
            End With

        End If

ExitHere:
        On Error Resume Next
        fgItem.Col = FGITEM_KPType
        fgItem.Focus()
        Exit Sub
ErrHand:
        ErrorProc("cmdKPoff_Click")
        GoTo ExitHere
        Resume Next
    End Sub

    ''' <summary>
    ''' Flips OpenCode between "Y" and "N". Anything other than "Y", including an empty cell,
    ''' becomes "Y".
    ''' </summary>
    Private Sub cmdOpenCode_Click(sender As Object, e As System.EventArgs) Handles cmdOpenCode.Click
        Dim vRecAffected As Integer
        Dim vRNo As Integer
        Dim vOpenCode As String
        Dim vMsg As String = ""
        Dim vMsgCode As String = ""

        On Error GoTo ErrHand
        If fgItem.Row >= 1 Then
            vOpenCode = fgItem(fgItem.Row, FGITEM_OpenCode)
            If vOpenCode = "Y" Then
                vOpenCode = "N"
            Else
                vOpenCode = "Y"
            End If
            vRNo = Val(fgItem(fgItem.Row, FGITEM_RNo))
            vSQL = "UPDATE MENUITEM Set OpenCode = " & QuotStr(vOpenCode)
            vSQL &= " , UpdDate = " & goFC.GetDateString
            vSQL &= " WHERE RNo = " & vRNo
            goFC.Execute(vSQL, vRecAffected)                                                                      '0171-20120726
            If vRecAffected > 0 Then
                fgItem.Item(fgItem.Row, FGITEM_OpenCode) = vOpenCode
                vSQL = "Select UpdDate From MENUITEM "
                vSQL &= " WHERE RNo = " & vRNo
                With goFC.Execute(vSQL)                                                                           '0171-20120726
                    fgItem.Item(fgItem.Row, FGITEM_UpdDate) = .Item("UpdDate")
                End With
            End If
        End If

ExitHere:
        On Error Resume Next
        fgItem.Col = FGITEM_OpenCode
        fgItem.Focus()
        Exit Sub
ErrHand:
        ErrorProc("cmdOpenCode_Click")
        GoTo ExitHere
        Resume Next
    End Sub
    '20210908 add cmdCopyAll
    Private Sub cmdCopyAll_Click(sender As Object, e As EventArgs) Handles cmdCopyAll.Click
        Dim vMsg As String = ""
        Dim vMsgCode As String = ""
        Dim vRow As Integer, vValue As Object, vRNo As Object, vRemark As Object

        On Error GoTo ErrHand
        If fgItem.Rows <= 1 Then GoTo ExitHere
        If fgItem.Row < 1 Then
            vMsg = _T("請選擇一個品項", "")
            frmMsg.ShowMsg(vMsg, "")
            GoTo ExitHere
        End If
        ' Only columns from FGITEM_Price1 up to, but not including, FGITEM_FileDate may be copied.
        ' For example, the RNo column or the date columns are refused with a message.
        If fgItem.Col < FGITEM_Price1 Or fgItem.Col >= FGITEM_FileDate Then
            vMsg = _T("此欄位不可複製", "")
            frmMsg.ShowMsg(vMsg, "")
            GoTo ExitHere
        End If
        vValue = fgItem(fgItem.Row, fgItem.Col)
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        For vRow = fgItem.Row + 1 To fgItem.Rows - 1
            vRNo = ValFS(fgItem(vRow, FGITEM_RNo))
            vSQL = "UPDATE MENUITEM Set "
            ' Numeric columns go through ValFS and text columns through QuotStr. Each Case adds
            ' the single assignment that comes before the shared UpdDate and WHERE parts below.
            Select Case fgItem.Col
                Case FGITEM_Price1                '售價1
                    vSQL &= " Price1 = " & ValFS(vValue)
                Case FGITEM_Price2                '售價2    
                    vSQL &= " Price2 = " & ValFS(vValue)
                Case FGITEM_Price3                '售價3    
                    vSQL &= " Price3 = " & ValFS(vValue)
                Case FGITEM_KPType                '新送廚別
                    vSQL &= " KPType = " & QuotStr(vValue)
                Case FGITEM_OpenCode                '打開代碼
                    vSQL &= " OpenCode = " & QuotStr(vValue)
                Case FGITEM_ItemType                '品項種類 20210923
                    vSQL &= " ItemType = " & QuotStr(vValue)
                Case FGITEM_Remark                '備註
                    ' When the custom remark mode is on, Remark, R1, R2 and R3 share one Remark
                    ' field, stored as four parts joined by "/". Each target row keeps its own
                    ' other three parts.
                    If mvCustItemRemark = "" Then
                        vSQL &= " Remark = " & QuotStr(vValue)
                    Else
                        vRemark = vValue & "/" & fgItem(vRow, FGITEM_R1) & "/" & fgItem(vRow, FGITEM_R2) & "/" & fgItem(vRow, FGITEM_R3)
                        vSQL &= " Remark = " & QuotStr(vRemark)
                    End If
                Case FGITEM_R1               '客製項目1
                    ' For example, copying "X" from R1 to a row whose Remark is "a", R2 is "c" and
                    ' R3 is "d" stores "a/X/c/d".
                    vRemark = fgItem(vRow, FGITEM_Remark) & "/" & vValue & "/" & fgItem(vRow, FGITEM_R2) & "/" & fgItem(vRow, FGITEM_R3)
                    vSQL &= " Remark = " & QuotStr(vRemark)
                Case FGITEM_R2
                    vRemark = fgItem(vRow, FGITEM_Remark) & "/" & fgItem(vRow, FGITEM_R1) & "/" & vValue & "/" & fgItem(vRow, FGITEM_R3)
                    vSQL &= " Remark = " & QuotStr(vRemark)
                Case FGITEM_R3
                    vRemark = fgItem(vRow, FGITEM_Remark) & "/" & fgItem(vRow, FGITEM_R1) & "/" & fgItem(vRow, FGITEM_R2) & "/" & vValue
                    vSQL &= " Remark = " & QuotStr(vRemark)
                Case FGITEM_ItemCode               'ItemCode
                    vSQL &= " ItemCode = " & QuotStr(vValue)
                Case FGITEM_CtrlFlag               'CtrlFlag
                    vSQL &= " CtrlFlag = " & QuotStr(vValue)
                Case FGITEM_AvailTime                'AvailTime
                    vSQL &= " AvailTime = " & QuotStr(vValue)
                Case FGITEM_AvailQty                'AvailQty
                    vSQL &= " AvailQty = " & ValFS(vValue)
                Case FGITEM_ImgFile               '圖示檔
                    vSQL &= " ImgFile = " & QuotStr(vValue)

            End Select
            vSQL &= " , UpdDate = " & gGetDate
            vSQL &= " WHERE RNo = " & vRNo
            goFC.Execute(vSQL, vRecAffected)                                                                     '0171-20120726
            ' The grid cell is set without checking vRecAffected. The UpdDate read afterwards
            ' shows whether the database row was actually changed.
            fgItem(vRow, fgItem.Col) = vValue
            vSQL = "Select UpdDate From MENUITEM "
            vSQL &= " WHERE RNo = " & vRNo
            With goFC.Execute(vSQL)
                fgItem(vRow, FGITEM_UpdDate) = .Item("UpdDate")
            End With
        Next
        Me.Cursor = System.Windows.Forms.Cursors.Default

ExitHere:
        On Error Resume Next
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Exit Sub

ErrHand:
        ErrorProc("cmdCopyAll_Click")
        GoTo ExitHere
        Resume Next
    End Sub

    '20140515 新增口味
    Private Sub cmdCopy_Click(sender As Object, e As System.EventArgs) Handles cmdCopy.Click
        Dim vMsg As String
        Dim vRow As Object
        Dim vMenuNote As MENUNOTE
        Dim vTypeNo As Object

        On Error GoTo ErrHand

        If fgNote.Row >= 1 Then
            ' One MENUNOTE object is filled once with ListNo, ItemNote and Remark and reused for
            ' each category; only TypeNo changes per pass.
            vMenuNote = New MENUNOTE
            vTypeNo = fgNote(fgNote.Row, FGNOTE_TypeNo)
            vMenuNote.ListNo = fgNote(fgNote.Row, FGNOTE_ListNo)
            vMenuNote.ItemNote = fgNote(fgNote.Row, FGNOTE_ItemNote)
            vMenuNote.Remark = fgNote(fgNote.Row, FGNOTE_Remark)
            For vRow = 1 To fgMenu.Rows - 1
                vMenuNote.TypeNo = fgMenu(vRow, FGMENU_TypeNo)
                If vMenuNote.TypeNo = vTypeNo Then Continue For
                vSQL = "Select Count(*) AS CountDup From MENUNOTE"
                vSQL &= " WHERE TypeNo = " & vMenuNote.TypeNo
                vSQL &= "   AND ItemNote = " & QuotStr(vMenuNote.ItemNote)
                With goFC.Execute(vSQL)
                    ' A non-zero count means the category already has this note text, so no
                    ' duplicate is added.
                    If ValFS(.Item("CountDup") & "") > 0 Then Continue For
                End With
                ' The loop stops at the first failed insert. Categories already handled keep their
                ' new note, and the remaining ones are not tried.
                If vMenuNote.AddNew(goFC) = False Then
                    Exit For
                Else
                    vMsg = _T("新增口味") & "(" & vMenuNote.ItemNote & ")" & _T("到類別") & ":" & vMenuNote.TypeNo
                    DisplblMsg(lblMsg, vMsg)
                End If
            Next
        End If

ExitHere:
        On Error Resume Next
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Exit Sub

ErrHand:
        ErrorProc("cmdCopy_Click")
        GoTo ExitHere
        Resume Next
    End Sub

    ''' <summary>
    ''' Replaces all notes of a category picked by the user with a copy of every row in fgNote.
    ''' </summary>
    Private Sub cmdCopyType_Click(sender As Object, e As System.EventArgs) Handles cmdCopyType.Click
        Dim vMsg As String = ""
        Dim vRow As Object
        Dim vTypeNo As String = ""
        Dim vTypeName As String = ""
        Dim vMenuNote As MENUNOTE

        On Error GoTo ErrHand
        vSQL = "Select TypeNo, TypeName From MENUTYPE"
        vSQL &= " Order By TypeNo"
        ' When PickItem returns False, nothing is deleted or added.
        If frmCombo.PickItem(vSQL, vTypeNo, vTypeName) = False Then
            GoTo ExitHere
        End If
        Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
        ' The target's existing notes are deleted before any insert. If an insert fails partway,
        ' the notes deleted here stay deleted and only the rows added so far are present.
        vSQL = "DELETE FROM MENUNOTE"
        vSQL &= " WHERE TypeNo = " & vTypeNo
        goFC.Execute(vSQL)
        vMenuNote = New MENUNOTE
        vMenuNote.TypeNo = vTypeNo
        ' Each fgNote row is inserted in grid order under the picked TypeNo, reusing one MENUNOTE
        ' object. The first failed AddNew ends the loop.
        For vRow = 1 To fgNote.Rows - 1
            vMenuNote.ListNo = fgNote(vRow, FGNOTE_ListNo)
            vMenuNote.ItemNote = fgNote(vRow, FGNOTE_ItemNote)
            vMenuNote.Remark = fgNote(vRow, FGNOTE_Remark)
            If vMenuNote.AddNew(goFC) = False Then
                Exit For
            Else
                vMsg = _T("新增口味") & "(" & vMenuNote.ItemNote & ")" & _T("到類別") & ":" & vMenuNote.TypeNo
                DisplblMsg(lblMsg, vMsg)
            End If
        Next

ExitHere:
        On Error Resume Next
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Exit Sub

ErrHand:
        ErrorProc("cmdCopyType_Click")
        GoTo ExitHere
        Resume Next
    End Sub

End Class
