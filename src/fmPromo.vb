''' <summary>
''' The combination promotions (PROMO), shown when CalcPromo is Y. Rows are added and deleted with
''' the buttons, and each cell edit is saved at once, as the notes grid of fmAP103 does.
''' </summary>
Public Class fmPromo
    Private Const mcSQL As String = "Select RNo, PromoName, Items, PromoPrice, Remark, FileDate, UpdDate From PROMO Order By RNo"
    ' The PROMO column behind each grid column, in mcSQL order.
    Private msCols() As String = Split("RNo|PromoName|Items|PromoPrice|Remark|FileDate|UpdDate", "|")

    Public Sub ShowForm()
        On Error GoTo ErrorHandler
        FGSetHeader(fgPromo, _T("序號|促銷名稱|組合品項|>組合價|備註|建檔日期|修改日期", ""))
        fgPromo.ColHidden(0) = True
        fgPromo.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionListBox
        fgPromo.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        LoadPromo()
        Me.ShowDialog()
ExitSub:
        Exit Sub
ErrorHandler:
        ErrorProc("fmPromo.ShowForm")
        Resume ExitSub
    End Sub

    Private Sub LoadPromo()
        FGLoad(fgPromo, mcSQL)
        fgPromo.AutoSize(0, fgPromo.Cols - 1)
    End Sub

    ''' <summary>
    ''' Adds a promotion with a placeholder name; the reloaded list ends with it, and it is made
    ''' current.
    ''' </summary>
    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
        On Error GoTo ErrorHandler
        goFC.ExecuteParams("Insert Into PROMO (PromoName) Values (@p0)", 0, _T("新組合", ""))
        LoadPromo()
        fgPromo.Row = fgPromo.Rows - 1
ExitSub:
        On Error Resume Next
        fgPromo.Focus()
        Exit Sub
ErrorHandler:
        ErrorProc("fmPromo.cmdAdd_Click")
        Resume ExitSub
    End Sub

    ''' <summary>
    ''' Deletes the selected rows after a confirmation naming the current one.
    ''' </summary>
    Private Sub cmdDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDel.Click
        On Error GoTo ErrorHandler
        Dim I As Integer, r As Integer = fgPromo.Row
        If r < 1 Then GoTo ExitSub
        If frmSure.ShowMsg(_T("確定要刪除選取資料嗎?", "") & vbCrLf & " => " & fgPromo(r, 1), "", True) = False Then GoTo ExitSub
        ' Bottom up, so removing a row does not shift the rows still to be visited.
        For I = fgPromo.Rows - 1 To 1 Step -1
            If fgPromo.IsSelected(I) Then
                goFC.ExecuteParams("Delete From PROMO Where RNo = @p0", 0, CInt(fgPromo(I, 0)))
                fgPromo.RemoveItem(I)
            End If
        Next
        If r > fgPromo.Rows - 1 Then r = fgPromo.Rows - 1
        fgPromo.Row = r
ExitSub:
        On Error Resume Next
        fgPromo.Focus()
        Exit Sub
ErrorHandler:
        ErrorProc("fmPromo.cmdDel_Click")
        Resume ExitSub
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The key and the two dates cannot be edited.
    ''' </summary>
    Private Sub fgPromo_BeforeEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgPromo.BeforeEdit
        Select Case e.Col
            Case 0, 5, 6
                e.Cancel = True
        End Select
    End Sub

    ''' <summary>
    ''' Saves the edited cell to its PROMO column and shows the new UpdDate. A line break, or a price
    ''' that is not a number, is refused and the cell keeps its old value.
    ''' </summary>
    Private Sub fgPromo_ValidateEdit(ByVal sender As System.Object, ByVal e As C1.Win.C1FlexGrid.ValidateEditEventArgs) Handles fgPromo.ValidateEdit
        On Error GoTo ErrorHandler
        Dim vText As String = fgPromo.EditText
        Dim vValue As Object = vText
        Dim vRNo As Integer = CInt(fgPromo(e.Row, 0))
        If CheckCRLF(vText) = False Then
            frmMsg.ShowMsg(_T("輸入內有跳行碼. 請檢查", ""), "", False)
            e.Cancel = True
            Exit Sub
        End If
        If e.Col = 3 Then
            If IsNumeric(vText) = False Then
                DisplblMsg(lblMsg, _T("請輸入正確數字..", ""))
                e.Cancel = True
                Exit Sub
            End If
            vValue = CDec(ValFS(vText))
        End If
        goFC.ExecuteParams("Update PROMO Set " & msCols(e.Col) & " = @p0, UpdDate = " & goFC.GetDateString & " Where RNo = @p1", 0, vValue, vRNo)
        fgPromo(e.Row, 6) = goFC.ExecuteParams("Select UpdDate From PROMO Where RNo = @p0", 0, vRNo)("UpdDate")
ExitSub:
        Exit Sub
ErrorHandler:
        ErrorProc("fmPromo.fgPromo_ValidateEdit")
        e.Cancel = True
        Resume ExitSub
    End Sub
End Class

''' <summary>
''' The item promotion button opens the same promotions form.
''' </summary>
Public NotInheritable Class fmItemPromo
    Public Shared Sub ShowForm(ByVal psItemName As String)
        fmPromo.ShowForm()
    End Sub
End Class
