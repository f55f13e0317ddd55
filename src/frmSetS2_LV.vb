''' <summary>
''' A modal picker that lists each distinct CtrlFlag value of MenuItem rows whose Remark equals the
''' given item name (TypeNo 10000 or above), lets the user type a quantity per row and toggle a "V"
''' mark, then saves a slash-joined string to the CtrlFlag of the item matching the given TypeNo and
''' ItemName. ShowPick fills the grid and blocks on ShowDialog. cmdOK_Click sets mvSetLV and mbOK
''' before closing, and ShowPick hands those back to the caller afterwards.
''' </summary>
Public Class frmSetS2_LV

    Private _grid As FitsGrid = Nothing
    Private mSelectedRows As New List(Of Integer)
    Private mvTypeNo As String
    Private mvItemName As String
    Private mvSetLV As String
    Private mbOK As Boolean

    Public ReadOnly Property SelectedRows() As List(Of Integer)
        Get
            Return mSelectedRows
        End Get
    End Property

    ''' <summary>
    ''' Passes straight through to the grid, so row 0 is the header row.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal piRow As Integer, ByVal piCol As Integer) As String
        Get
            Return _grid.Item(piRow, piCol)
        End Get
    End Property

    Public Function ShowPick(ByVal pvTypeNo As String, ByVal pvItemName As String, ByRef pvSetLV As String) As Boolean
        On Error GoTo ErrHand
        Dim rs As FitsRS = Nothing
        Dim _vLevel As Object
        Dim _vSetLV As Object
        ShowPick = False

        If IsNothing(_grid) Then
            _grid = New FitsGrid(Me.fgItem)
        End If

        lblTitle.Text = "附餐階層/設定"

        _grid.FormatString = "附餐階層|階層可選數量|強制數量"
        ' Setting Rows to 1 drops the data rows left from an earlier call, keeping only the
        ' header.
        _grid.Rows = 1
        _grid.Cols = 3
        _grid.FixedCols = 0
        _grid.SelectionMode = C1.Win.C1FlexGrid.Classic.SelModeSettings.flexSelectionByRow
        _grid.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDKbdMouse
        _grid.ColAlign(1) = C1.Win.C1FlexGrid.TextAlignEnum.RightCenter
        _grid.ColAlign(2) = C1.Win.C1FlexGrid.TextAlignEnum.CenterCenter

        Me.Text = pvItemName
        mvTypeNo = pvTypeNo
        mvItemName = pvItemName
        mvSetLV = ""
        mbOK = False

        ' The GROUP BY yields one row per distinct CtrlFlag, in sorted order, and each becomes a
        ' grid row with empty quantity and mark cells.
        vSQL = "Select CtrlFlag  From MenuItem "
        vSQL = vSQL & " Where Remark = " & QuotStr(pvItemName, False)
        vSQL = vSQL & " and Typeno >= 10000 "
        vSQL = vSQL & " group by CtrlFlag"
        vSQL = vSQL & " order by CtrlFlag"

        rs = goFC.Execute(vSQL, 0)
        While Not rs.EOF
            _vLevel = rs("CtrlFlag") & ""
            _vSetLV = ""
            _vSetLV = _vSetLV & _vLevel
            _vSetLV = _vSetLV & vbTab & ""
            _vSetLV = _vSetLV & vbTab & ""
            Call _grid.AddRow(_vSetLV)
            rs.MoveNext()
        End While

        _grid.AutoSize(0, -1)
        _grid.Row = 0

        Me.WindowState = FormWindowState.Normal
        CCenterForm(Me)
        DoEvents()
        ' This blocks until a button closes the form. A closed dialog stays alive for the next
        ' ShowPick.
        Me.ShowDialog()
        ' mvSetLV was reset to "" above, so closing through cmdExit returns "" here along with
        ' False.
        pvSetLV = mvSetLV

        ShowPick = mbOK

        Exit Function
ErrHand:
        ErrorProc("frmSetS2_LV_ShowPick")
        Exit Function
        Resume Next
    End Function



    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub
    Public Sub New()

        ' 此為設計工具所需的呼叫。
        InitializeComponent()

        _grid = New FitsGrid(Me.fgItem)

        ' 在 InitializeComponent() 呼叫之後加入任何初始設定。

    End Sub
    Private Sub cmdSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectAll.Click
        On Error GoTo ErrHand
        Dim i As Integer


        ' Rows = 1 means only the header exists, so there is nothing to mark.
        If _grid.Rows <> 1 Then
            For i = 1 To _grid.Rows - 1
                _grid(i, 2) = "V"
            Next
        End If
        Exit Sub
ErrHand:
        ErrorProc("fmSetMatList_cmdSelectAll_Click")
        Resume Next

    End Sub

    Private Sub cmdDiscard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDiscard.Click
        On Error GoTo ErrHand
        Dim i As Integer

        If _grid.Rows <> 1 Then

            For i = 1 To fgItem.Rows - 1
                _grid(i, 2) = ""
            Next

        End If
        Exit Sub
ErrHand:
        ErrorProc("fmSetS2_LV_cmdDiscard_Click")
        Resume Next
    End Sub


    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        On Error GoTo ErrHand
        Dim i As Integer
        Dim vSetLV As String
        Dim vMark As String
        Dim vQty As String
        Dim _ErrMsg As String

        ' With no data rows the button does nothing and the dialog stays open.
        If _grid.Rows = 1 Then Exit Sub

        vSetLV = ""

        '檢查數量設定為0
        For i = 1 To _grid.Rows - 1
            vQty = _grid(i, 1)
            ' The first row whose quantity reads as zero, negative or non-numeric stops the whole
            ' save, and nothing is written.
            If ValFS(vQty) <= 0 Then
                _ErrMsg = "需設定附餐階層數量或數量不可為0:" & _grid(i, 0)
                frmMsg.ShowMsg(_ErrMsg, "", False)
                Exit Sub
            End If

            If _grid(i, 2) = "V" Then
                vMark = "="
            Else
                vMark = ""
            End If

            '依固定格式串SetLV
            '餐號/餐號... =表強制點餐 
            If vSetLV = "" Then
                vSetLV = vQty & vMark
            Else
                vSetLV = vSetLV & "/" & vQty & vMark
            End If

        Next

        vSQL = "update menuitem set ctrlflag = " & QuotStr(vSetLV, False)
        ' The update is keyed by TypeNo and ItemName. The listing query matched on Remark instead.
        vSQL = vSQL & " where typeno = " & ValFS(mvTypeNo)
        vSQL = vSQL & " and itemname = " & QuotStr(mvItemName, False)
        goFC.Execute(vSQL, 0)

        mvSetLV = vSetLV

        WriteLog(vSQL)

        vMsg = "附餐階層數量設定完成"
        frmMsg.ShowMsg(vMsg, 15, False)
        ' This is reached only after the update and the message succeed. An error jumps to
        ' ErrHand, which leaves mbOK False and the dialog open.
        mbOK = True

        Me.Close()
        Exit Sub
ErrHand:
        ErrorProc("fmSetCtrlFlag_S2LV_cmdOK_Click")
        Exit Sub
        Resume Next
    End Sub

    Private Sub fgItem_BeforeEdit(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RowColEventArgs) Handles fgItem.BeforeEdit
        On Error GoTo ErrHand

        ' Only the quantity column can be typed into. The mark column changes only through
        ' fgItem_Click.
        Select Case e.Col
            Case 0, 2
                e.Cancel = True
        End Select
        Exit Sub
ErrHand:
        ErrorProc("fgItem_BeforeEdit")
        Resume Next
    End Sub

    Private Sub fgItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles fgItem.Click
        On Error GoTo ErrHand
        Dim _vMark As Object

        ' Row 0 is the header. A MouseRow of -1 means the click landed outside the cells.
        If fgItem.Row < 1 Then Exit Sub
        If fgItem.MouseRow = -1 Then Exit Sub

        ' MouseCol = 2  強制點餐
        If fgItem.MouseCol = 2 Then
            ' A click on the mark cell flips it between "V" and "", and cmdOK_Click turns "V" into
            ' a trailing "=".
            _vMark = fgItem(fgItem.Row, 2)
            If _vMark = "V" Then
                fgItem(fgItem.Row, 2) = ""
            Else
                fgItem(fgItem.Row, 2) = "V"
            End If
        End If

        Exit Sub
ErrHand:
        ErrorProc("fmAutoAddS2_fgItem_Click")
        Resume Next
    End Sub
End Class
