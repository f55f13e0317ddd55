' These event handlers and one helper manage item settings and cloud stop-sale items through two
' grids. cmdSetLV_Click passes the selected fgItem row to a picker and writes the picked CtrlFlag
' back into that row. cmdStopItem_Click deletes C:\GoBK\Out.txt and starts GoMenu.exe with
' "stopitem". It then polls CheckGoOrderOUT until that file has a non-blank line, and loads its
' comma-separated names into fg5. cmdUnStopItem_Click sends GoMenu.exe an "unstop" command for the
' name in the selected fg5 row, so fg5 must be filled first.
Imports C1.Win.C1FlexGrid
Imports System.IO


Partial Public Class fmAP103
    Inherits System.Windows.Forms.Form

    Private Sub cmdSetLV_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetLV.Click

        On Error GoTo Err_Rtn

        ' Rows = 1 means only the header row exists, so there is no item to edit.
        If fgItem.Rows = 1 Then Exit Sub
        Dim R As Integer
        R = fgItem.Row
        ' Row 0 is the header; values outside 1 to Rows-1 mean no data row is selected.
        If R < 1 Or R >= fgItem.Rows Then Exit Sub

        Dim TypeNo, ItemName As String
        Dim CtrlFlag = ""

        TypeNo = fgItem(R, FGITEM_TypeNo)
        ItemName = fgItem(R, FGITEM_ItemName)

        ' CtrlFlag is written back only when ShowPick returns True, so a cancelled pick leaves the
        ' cell unchanged.
        If frmSetS2_LV.ShowPick(TypeNo, ItemName, CtrlFlag) = True Then
            fgItem(R, FGITEM_CtrlFlag) = CtrlFlag
        End If
Exit_Err_Rtn:
        On Error Resume Next
        Exit Sub

Err_Rtn:
        Call ErrorProc("fmAP103_cmdSetLV_Click")
        Resume Exit_Err_Rtn
    End Sub

    Private Sub cmdStopItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStopItem.Click

        Dim strMsg As String = ""
        Dim strStopItems() As String
        Dim strData = ""
        Dim readSTR As String
        Dim fromPath As String
        Dim valueR As String = ""

        On Error GoTo Err_Rtn

        ' The list is cut back to the header before the fetch, so an earlier list is gone even if
        ' this fetch fails.
        fg5.Rows = 1

        Me.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        Dim reader As StreamReader
        readSTR = ""
        fromPath = "C:\GoBK\Out.txt"
        If FileExists(fromPath) Then
            ' The old file is removed first, so polling cannot mistake a previous run's output for
            ' a new answer.
            Kill(fromPath)
        End If
        strData = "stopitem"
        Call StartProg("C:\GoBK\GoMenu.exe", strData, 0)
        ' Up to 15 checks with 0.2 s pauses give GoMenu.exe roughly three seconds to write a
        ' non-blank line.
        For j = 1 To 15
            If CheckGoOrderOUT() = True Then
                Exit For
            End If
            Pause(0.2)
            DoEvents()
        Next
        If FileExists(fromPath) = False Then
            strMsg = "未找到停售資料"
            frmMsg.ShowMsg(strMsg, "", False)
            GoTo Exit_Err_Rtn
        End If
        reader = New StreamReader(fromPath, System.Text.Encoding.UTF8)
        ' Appending "" turns the Nothing returned for an empty file into an empty string.
        readSTR = reader.ReadLine & ""
        readSTR = readSTR.Replace(Chr(0), "")
        Call WriteLog(gPOSID + " " + "Out.txt" + ":" + readSTR)
        If readSTR = "" Then
            strMsg = "未找到停售品項"
            frmMsg.ShowMsg(strMsg, "", False)
            GoTo Exit_Err_Rtn
        End If

        ' For example, "A,B,C" adds three rows, Rows becomes 4, and row 3, the last name, is
        ' selected.
        strStopItems = Split(readSTR, ",")
        For i = LBound(strStopItems) To UBound(strStopItems)
            fg5.AddItem(strStopItems(i))
        Next
        fg5.Row = fg5.Rows - 1


Exit_Err_Rtn:
        On Error Resume Next
        Me.Enabled = True
        Me.Cursor = Cursors.Default

        ' If the method exits before the file was opened, reader is Nothing; On Error Resume Next
        ' lets this Close fail without raising.
        reader.Close()
        Exit Sub
Err_Rtn:
        Call ErrorProc("cmdStopItem_Click")
        Resume Exit_Err_Rtn


    End Sub


    Private Function CheckGoOrderOUT() As Boolean
        Dim readSTR As String
        Dim fromPath As String
        Dim toPath As String
        Dim reader As StreamReader
        Dim blnTrue As Boolean = False
        On Error GoTo Err_Rtn
        fromPath = "C:\GoBK\Out.txt"

        If FileExists(fromPath) = False Then
            Return blnTrue
        End If

        toPath = "C:\GoBK\OUT_2.txt"

        ' Reads a copy, so the reader never holds Out.txt open.
        FileCopy(fromPath, toPath)
        readSTR = ""
        reader = New StreamReader(toPath, System.Text.Encoding.Default)
        Do Until reader.EndOfStream
            readSTR = reader.ReadLine
            If readSTR.Trim <> "" Then
                Exit Do
            End If
        Loop
        ' A file holding only blank lines ends the loop with a blank readSTR, so the result stays
        ' False.
        If readSTR.Trim = "" Then
            GoTo Exit_Err_Rtn
        End If
        blnTrue = True

Exit_Err_Rtn:
        On Error Resume Next
        reader.Close()
        Return blnTrue
Err_Rtn:
        Call ErrorSave("CheckGoOrderOUT", "")
        ' Execution resumes at the cleanup, so any error returns False because blnTrue is set only
        ' on success.
        Resume Exit_Err_Rtn
        Return blnTrue
    End Function
    '----------------------------
    Private Sub cmdUnStopItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdUnStopItem.Click
        Dim ReturnCode As String = "", lID As String
        Dim cmd As String
        Dim ItemName As String = "", Msg As String
        Dim i As Integer

        On Error GoTo Err_Rtn

        lID = ""
        ReturnCode = ""
        cmd = ""

        i = fg5.Row
        ' With no data row selected, the method exits before the form is disabled.
        If i < 1 Then Exit Sub
        Me.Enabled = False
        Me.Cursor = Cursors.WaitCursor
        Dim PosErrMsg As String
        PosErrMsg = ""

        ItemName = fg5(i, 0)

        ' The item name is quoted so it passes as one command-line argument.
        cmd = "unstop " + QuotStrDQ(ItemName)
        Call StartProg("C:\GoBK\GoMenu.exe", cmd, 0)   '取消雲端停售
        WriteLog("取消雲端停售:" + ItemName)
        ' fg5 is not refreshed here; the name stays listed until cmdStopItem runs again.
        DisplblMsg(lblMsg, ItemName + ":" + "取消雲端停售完成", 0)

Exit_Err_Rtn:
        On Error Resume Next
        Me.Enabled = True
        Me.Cursor = Cursors.Default
        Exit Sub
Err_Rtn:
        Call ErrorProc("cmdUnStopItem_Click")
        Resume Exit_Err_Rtn

    End Sub
End Class
