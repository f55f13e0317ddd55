' Form event handlers that maintain menu-note records and menu item data through the shared goFC
' connection. They build SQL in the form-level vSQL variable and issue it with goFC.Execute. Most
' actions act on grid selections: selected fgNote rows are copied into another type, and selected
' fgAutoNote rows are deleted or written to a temporary text file that cmdPasteNote_Click reads
' back. Auto notes all use the fixed type mcAUTONOTE_TYPE, with Remark holding the item name from
' txtItemName, so adding, deleting and reloading them all filter on that pair. Handlers with error
' handling send failures to ErrorProc and then to an ExitHand block that restores the cursor, the
' enabled state or the focus.
Imports VB = Microsoft.VisualBasic
Imports System.IO

Partial Public Class fmAP103
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' TypeNo that marks auto notes; paired with Remark = item name, it scopes the notes to one
    ''' item.
    ''' </summary>
    Private Const mcAUTONOTE_TYPE As Integer = 1001

    Private Sub cmdCopyItems_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCopyItems.Click
        On Error GoTo ErrHand
        Dim i
        Dim vTypeNo As String
        Dim vMsgStr As String
        Dim vMENUNOTE As MENUNOTE
        vMsgStr = ""
        vSQL = "Select TypeNo, TypeName From MENUTYPE"
        vSQL = vSQL & " Order By TypeNo"
        ' If the user cancels the type picker, the handler leaves before anything is written.
        If frmCombo.PickItem(vSQL, vTypeNo, "", "", "") = False Then GoTo ExitHand
        Me.Cursor = Cursors.WaitCursor
        ' One MENUNOTE object is reused for every row: TypeNo is set once, and the other fields
        ' are overwritten on each pass.
        vMENUNOTE = New MENUNOTE
        vMENUNOTE.TypeNo = vTypeNo
        ' Row 0 is the header, so data rows run from 1 to Rows - 1, and only selected rows are
        ' copied.
        For i = 1 To fgNote.Rows - 1
            If fgNote.IsSelected(i) = False Then Continue For
            vMENUNOTE.ListNo = fgNote(i, FGNOTE_ListNo)
            vMENUNOTE.ItemNote = fgNote(i, FGNOTE_ItemNote)
            vMENUNOTE.Remark = fgNote(i, FGNOTE_Remark)
            ' The loop stops at the first failed insert, and rows already added stay in the
            ' database.
            If vMENUNOTE.AddNew(goFC) = False Then Exit For
            vMsgStr = _T("新增口味(" & vMENUNOTE.ItemNote & ")到類別:", "") & vMENUNOTE.TypeNo
            Call DisplblMsg(lblMsg, vMsgStr, 0)
        Next i
ExitHand:
        '************************************************************
        On Error Resume Next
        Me.Cursor = Cursors.Default
        Exit Sub
ErrHand:
        Call ErrorProc("cmdCopyItems_Click")
        Resume ExitHand
        Resume Next

    End Sub

    ''' <summary>
    ''' Acts only when a data row is current; otherwise it falls through and does nothing. When
    ''' gvProdAPP is not "Y", the item type must be checked before fmSetS2Item opens.
    ''' </summary>
    Private Sub cmdSetS2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetS2.Click
        On Error GoTo ErrHand
        Dim vrow As Integer
        Dim vItemName As String
        Dim vTypeNo As String
        Dim vMsgStr As String
        Dim vPGID As String
        vMsgStr = ""
        vPGID = ""
        If fgItem.Row >= 1 Then
            vrow = fgItem.Row
            vItemName = fgItem(vrow, FGITEM_ItemName)
            vTypeNo = fgItem(vrow, FGITEM_TypeNo)
            Dim vItemType As String
            vItemType = fgItem(vrow, FGITEM_ItemType)
            '************************************************************
            If gvProdAPP <> "Y" Then

                ' The empty Case branches act as an allow list: S1, SN, MM and SP fall through to
                ' open the form, and any other type shows the message and stops.
                Select Case vItemType
                    Case "S1"
                    Case "SN"
                    Case "MM"
                    Case "SP"
                    Case Else
                        vMsgStr = _T("設定品項類別必需是S1/SN, 或MM 才能設定附餐", "")
                        Call frmSure.ShowMsg(vMsgStr, App.Title, False)
                        Exit Sub
                End Select
                fmSetS2Item.lblMsg.Text = ""
            Else
                ' With gvProdAPP = "Y" the type check is skipped, and the form is opened with a
                ' warning already in its label.
                fmSetS2Item.lblMsg.Text = _T("未設定S1時, 點餐時無法自動帶出", "")
            End If

            Call fmSetS2Item.ShowForm(vItemName, vTypeNo)
            Exit Sub
        End If
ExitHand:
        On Error Resume Next
        Exit Sub
ErrHand:
        Call ErrorProc("cmdSetS2_Click")
        Resume ExitHand
        Resume Next
    End Sub

    Private Sub cmdSetKDS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetKDS.Click

    End Sub

    Private Sub cmdDelS2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo ErrHand
        Dim vMsgStr As String
        Dim vPGID As String
        Dim vrs1 As FitsRS
        Dim vrs2 As FitsRS
        Dim vItemname

        vMsgStr = ""
        vPGID = ""
        ' The button is hidden while the loop runs, so the DoEvents calls cannot start a second
        ' pass; ExitHand shows it again.
        cmdDelS2.Visible = False


        ' For each distinct Remark among items with typeno above 10000, the code looks for an item
        ' below 10000 with that name. Example: Remark "A" with no such item means all typeno >
        ' 10000 rows with Remark "A" are deleted. A typeno of exactly 10000 falls in neither
        ' range.
        vSQL = "Select distinct remark from menuitem "
        vSQL = vSQL & " where typeno > 10000 "
        vrs1 = goFC.Execute(vSQL, 0)
        If vrs1.EOF = True Then GoTo ExitHand

        Do While vrs1.EOF = False
            vItemname = vrs1("Remark") & ""

            vSQL = "select * from menuitem "
            vSQL = vSQL & " where typeno < 10000 "
            vSQL = vSQL & "  and itemname = " & QuotStr(vItemname, False)
            vrs2 = goFC.Execute(vSQL, 0)
            ' The empty Then branch keeps the rows when a matching item exists.
            If vrs2.EOF = False Then
            Else
                vSQL = "delete from menuitem "
                vSQL = vSQL & " where typeno > 10000 "
                vSQL = vSQL & "   and remark =  " & QuotStr(vItemname, False)
                goFC.Execute(vSQL, 0)
            End If
            Call DoEvents()
            vrs1.MoveNext()
        Loop
        vMsgStr = _T("清理完成", "")
        Call DisplblMsg(lblMsg, vMsgStr, 0)
ExitHand:
        '************************************************************
        On Error Resume Next
        cmdDelS2.Visible = True
        Exit Sub
ErrHand:
        Call ErrorProc("cmdDelS2_Click")
        Resume ExitHand
        Resume Next

    End Sub

    Private Sub cmdDel5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error GoTo ErrHand
        Dim vMsgStr, vPGID As String
        Dim vrow
        vMsgStr = ""
        vPGID = ""
        ' Changes only the grid, not the database. A header-only grid or a current row outside
        ' 1..Rows-1 is ignored.
        If fg5.Rows = 1 Then Exit Sub
        vrow = fg5.Row
        If vrow < 1 Or vrow > fg5.Rows - 1 Then Exit Sub
        fg5.RemoveItem(vrow)

ExitHand:
        '************************************************************
        On Error Resume Next

        Exit Sub
ErrHand:
        Call ErrorProc("cmdDel5_Click")
        Resume ExitHand
        Resume Next
    End Sub

    ''' <summary>
    ''' Each fg5 row supplies TypeNo in column 0, the new name in column 3 and the old name in
    ''' column 4. Every OrderI row named with the old name gets the new name and TypeNo.
    ''' </summary>
    Private Sub cmdUpdItemName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUpdItemName.Click
        On Error GoTo ErrHand
        Dim i
        Dim vMsgStr As String
        Dim vPGID As String
        Dim vItemName, vItemName2, vTypeNo
        Dim vOldCnt As Integer
        vMsgStr = ""
        vPGID = ""
        If fg5.Rows = 1 Then GoTo ExitHand
        lblMsg.Text = ""
        '原品項
        If gAPID = "BK" Then
        ElseIf gAPID = "BHQ" Then
        End If
        ' Disabling the form keeps the DoEvents calls in the loop from letting other controls run;
        ' ExitHand enables it again even after an error.
        Me.Enabled = False
        Me.Cursor = Cursors.WaitCursor

        For i = 1 To fg5.Rows - 1
            vTypeNo = fg5.Item(i, 0)
            vItemName = fg5.Item(i, 3)
            vItemName2 = fg5.Item(i, 4)
            Call DoEvents()
            ' Reset before each Execute so the logged count belongs to this grid row alone.
            vOldCnt = 0
            vSQL = "UPDATE OrderI Set ItemName = " & QuotStr(vItemName, False)
            vSQL = vSQL & " , TypeNo = " & ValFS(vTypeNo)
            vSQL = vSQL & " WHERE ItemName = " & QuotStr(vItemName2, False)
            '************************************************************
            goFC.Execute(vSQL, vOldCnt)
            '************************************************************
            vMsgStr = _T("有 ", "") & ValFS(vOldCnt) & _T(" 筆資料已改名為", "") & vItemName
            Call WriteAPLog(App.EXEName, _T("品名調整", ""), vMsgStr, Nothing)
            Call DisplblMsg(lblMsg, vMsgStr, 0)
        Next i

        vMsgStr = _T("品名修改OK.", "")
        Call DisplblMsg(lblMsg, vMsgStr, 0)


ExitHand:
        '************************************************************
        On Error Resume Next
        Me.Enabled = True
        Me.Cursor = Cursors.Default
        Exit Sub
ErrHand:
        Call ErrorProc("cmdUpdItemName_Click")
        Resume ExitHand
        Resume Next
    End Sub
    Private Sub cmdAdd6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd6.Click
        On Error GoTo ErrHand
        Dim vrs1 As FitsRS
        Dim vMsgStr As String
        Dim vPGID As String
        Dim vMENUNOTE As MENUNOTE
        Dim vMaxNo
        vMsgStr = ""
        vPGID = ""


        vMENUNOTE = New MENUNOTE

        Dim vTypeNo As Object = mcAUTONOTE_TYPE

        ' The next ListNo is the item's current maximum plus one. Example: existing ListNo 1..3
        ' gives 4, and the note text is numbered 4 as well. A result of 0 is raised to 1, so
        ' numbering starts at 1.
        vSQL = " select max(ListNo)+1 As MaxNo from MENUNOTE "
        vSQL = vSQL & " WHERE TypeNo = " & vTypeNo
        vSQL = vSQL & "   And Remark = " & QuotStr(txtItemName.Text, False)
        vrs1 = goFC.Execute(vSQL, 0)
        vMaxNo = ValFS(vrs1("MaxNo") & "")
        If vMaxNo = 0 Then vMaxNo = 1
        vMENUNOTE.TypeNo = vTypeNo
        vMENUNOTE.ItemNote = _T("第", "") & vMaxNo & _T("項", "")
        vMENUNOTE.ListNo = vMaxNo
        vMENUNOTE.Remark = Me.txtItemName.Text
        vMsgStr = _T("新增項次", "") & ":" & vMaxNo
        Call DisplblMsg(lblMsg, vMsgStr, 0)
        If vMENUNOTE.AddNew(goFC) = False Then GoTo ExitHand

        vSQL = "select RNo,TypeNo, ListNo ,ItemNote, ReMark "
        vSQL = vSQL & " ,FileDate,updDate from MENUNOTE"
        vSQL = vSQL & "  Where RNo = " & vMENUNOTE.RNo
        ' A placeholder row is appended and made current, and FGLoadRow fills it from the record
        ' just inserted. That record is found by the RNo read from the MENUNOTE object after
        ' AddNew.
        fgAutoNote.AddItem("00" & vbTab)
        fgAutoNote.Row = fgAutoNote.Rows - 1
        Call FGLoadRow(fgAutoNote, vSQL, 0)

ExitHand:
        '************************************************************
        On Error Resume Next
        ' ExitHand also runs on success: it scrolls to the current row, moves to the ListNo column
        ' and focuses the grid.
        fgAutoNote.TopRow = fgAutoNote.Row
        fgAutoNote.Col = FGAutoNote_ListNo
        fgAutoNote.Focus()
        Exit Sub
ErrHand:
        Call ErrorProc("cmdAdd6_Click")
        Resume ExitHand
        Resume Next
    End Sub

    Private Sub cmdDel6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDel6.Click
        On Error GoTo ErrHand
        Dim vMsgStr As String
        Dim vPGID As String

        Dim i
        Dim vRow
        Dim vRNo
        vMsgStr = ""
        vPGID = ""
        ' Needs at least one data row and a current data row.
        If fgAutoNote.Rows <= 1 OrElse fgAutoNote.Row < 1 Then Exit Sub

        vRow = fgAutoNote.Row
        ' Each selected row is deleted by its RNo. The remaining ListNo values are not renumbered.
        For i = 1 To fgAutoNote.Rows - 1
            If fgAutoNote.IsSelected(i) = False Then Continue For
            vRNo = fgAutoNote(i, FGAutoNote_RNo)
            vSQL = "DELETE FROM MENUNOTE "
            vSQL = vSQL & " WHERE RNo = " & vRNo
            goFC.Execute(vSQL, 0)
        Next i

        vSQL = "select RNO,TypeNo, ListNo ,ItemNote, Remark "
        vSQL = vSQL & " ,FileDate,updDate from MENUNOTE"
        vSQL = vSQL & " Where TypeNo = " & ValFS(mcAUTONOTE_TYPE)
        vSQL = vSQL & "   and Remark = " & QuotStr(Me.txtItemName.Text, False)
        vSQL = vSQL & " order by ListNo"
        ' The grid is reloaded in ListNo order, and the previous row position is restored where it
        ' still exists.
        Call FGLoad(fgAutoNote, vSQL)
        ' Example: 5 data rows (Rows = 6), with row 5 current and rows 4 and 5 deleted, leaves
        ' Rows = 4. Since 5 is not below 4, row 3 becomes current.
        If vRow < fgAutoNote.Rows Then
            fgAutoNote.Row = vRow
        Else
            If fgAutoNote.Rows > 1 Then fgAutoNote.Row = fgAutoNote.Rows - 1
        End If

ExitHand:
        On Error Resume Next
        Exit Sub
ErrHand:
        Call ErrorProc("cmdDel6_Click")
        Resume ExitHand
        Resume Next
    End Sub

    Private Sub cmdCopyNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCopyNote.Click
        On Error GoTo ErrHand

        Dim i
        Dim vtxt As String
        Dim vCopyFile As String
        Dim vMsgStr As String
        Dim vPGID As String
        vMsgStr = ""
        vPGID = ""

        ' The temp file is deleted first, so it holds only the current selection, written with one
        ' WriteText call per selected row.
        vCopyFile = App.Path & "\" & "CopyNoteTemp.txt"
        If FileExists(vCopyFile) = True Then
            Kill(vCopyFile)
            Call DoEvents()
        End If

        Me.Enabled = False

        For i = 1 To fgAutoNote.Rows - 1
            If fgAutoNote.IsSelected(i) = True Then
                vtxt = fgAutoNote(i, FGAutoNote_ItemNote)
                Call WriteText(vtxt, vCopyFile, Nothing)
            End If
        Next i
        Call DisplblMsg(lblMsg, _T("複製自帶口味項目ok", ""), 0)
ExitHand:
        '************************************************************
        On Error Resume Next
        Me.Enabled = True
        Exit Sub
ErrHand:
        Call ErrorProc("cmdCopyNote_Click")
        Resume ExitHand
        Resume Next
    End Sub

    Private Sub cmdPasteNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPasteNote.Click
        Dim vReader As System.IO.StreamReader
        On Error GoTo ErrHand
        Dim vrs1 As FitsRS
        Dim vMsgStr As String
        Dim vPGID As String
        Dim vMENUNOTE As MENUNOTE
        Dim vItemNote
        Dim vFile As String
        Dim vMaxNo, vTypeNo
        vMsgStr = ""
        vPGID = ""
        vMENUNOTE = New MENUNOTE
        vTypeNo = mcAUTONOTE_TYPE
        ' Pasted notes are numbered from the item's maximum ListNo plus one, using the same rule
        ' as cmdAdd6_Click.
        vSQL = " select max(ListNo)+1 As MaxNo from MENUNOTE "
        vSQL = vSQL & " WHERE TypeNo = " & vTypeNo
        vSQL = vSQL & "   And Remark = " & QuotStr(Me.txtItemName.Text, False)
        vrs1 = goFC.Execute(vSQL, 0)
        vMaxNo = ValFS(vrs1("MaxNo") & "")
        If vMaxNo = 0 Then vMaxNo = 1

        ' The form is disabled before the file check, so ExitHand re-enables it even when the file
        ' is missing.
        Me.Enabled = False

        vFile = App.Path & "\" & "CopyNoteTemp.txt"
        If FileExists(vFile) = False Then GoTo ExitHand '檔案存在才處理

        ' Each line of the file becomes one new auto note under the current item, and ListNo rises
        ' by 1 per line. The file is not deleted afterwards, so the same copy can be pasted into
        ' several items.
        vReader = New System.IO.StreamReader(vFile, System.Text.Encoding.Default)
        Do While vReader.EndOfStream = False
            vItemNote = vReader.ReadLine()
            vMENUNOTE.TypeNo = vTypeNo
            vMENUNOTE.ItemNote = vItemNote
            vMENUNOTE.ListNo = vMaxNo
            vMENUNOTE.Remark = Me.txtItemName.Text
            ' A failed insert stops the paste; notes already added stay in the grid and the
            ' database.
            If vMENUNOTE.AddNew(goFC) = False Then
                GoTo ExitHand
            End If

            vSQL = "select RNo,TypeNo, ListNo ,ItemNote, ReMark "
            vSQL = vSQL & " ,FileDate,updDate from MENUNOTE"
            vSQL = vSQL & "  Where RNo = " & vMENUNOTE.RNo
            fgAutoNote.AddItem("00" & vbTab)
            fgAutoNote.Row = fgAutoNote.Rows - 1
            Call FGLoadRow(fgAutoNote, vSQL, 0)
            vMaxNo = vMaxNo + 1
        Loop
        vMsgStr = _T("貼上自帶口味項目ok", "")
        Call DisplblMsg(lblMsg, vMsgStr, 0)

ExitHand:
        On Error Resume Next
        '**********************************************************
        vReader.Close()
        Me.Enabled = True
        fgAutoNote.TopRow = fgAutoNote.Row
        fgAutoNote.Col = FGAutoNote_ListNo
        fgAutoNote.Focus()
        Exit Sub
ErrHand:
        Call ErrorProc("cmdPasteNote_Click")
        Resume ExitHand
        Resume Next
    End Sub


    Private Sub cmdSortSelectedItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSortSelectedItem.Click
        On Error GoTo ErrHand         'Click事件會用到

        Dim vMsgStr As String
        Dim vPGID As String

        Dim vPreMaxNo
        Dim i, vSelCount, vRNo
        Dim vMaxNo
        vMsgStr = ""
        vPGID = ""

        ' The first selected fgItem row sets the base ItemNo (at least 1) and is itself left
        ' unchanged. The n-th selected row gets base + n - 1 in MENUITEM and in the grid. Example:
        ' selected ItemNo values 7, 3, 12 become 7, 8, 9.
        vSelCount = 0
        vPreMaxNo = 0
        For i = 1 To fgItem.Rows - 1
            If fgItem.IsSelected(i) = False Then Continue For
            vSelCount = vSelCount + 1
            If vSelCount = 1 Then
                vPreMaxNo = ValFS(fgItem.Item(i, FGITEM_ItemNo))
                If vPreMaxNo < 1 Then vPreMaxNo = 1
            Else
                vRNo = fgItem.Item(i, FGITEM_RNo)
                vMaxNo = vPreMaxNo + vSelCount - 1
                vSQL = "UPDATE MENUITEM Set ItemNo = " & vMaxNo
                ' UpdDate is stamped on each renumbered row as well.
                vSQL = vSQL & " , UpdDate = " & gGetDate
                vSQL = vSQL & " WHERE RNo = " & vRNo
                goFC.Execute(vSQL, vRecAffected)
                Call DoEvents()
                fgItem(i, FGITEM_ItemNo) = vMaxNo
            End If
        Next i

ExitHand:
        '************************************************************
        On Error Resume Next
        Exit Sub
ErrHand:
        Call ErrorProc("cmdSortSelectedItem_Click")
        Resume ExitHand
        Resume Next
    End Sub
End Class
