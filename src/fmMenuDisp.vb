' Dialog form that lists menu types and menu items from the MENUTYPE and MENUITEM tables in a
' FlexGrid and lets the caller pick from them in three modes. Each public Select function resets
' the result flags, fills the grid, stores its own name in Tag and blocks in ShowDialog. The grid
' and button handlers read Tag to decide what a click means, write the pick into mvTypeNo,
' mvTypeName, TypeNo and ItemName, and set mvFlag_OK and mvItemSelected before closing. Once the
' dialog closes, the Select function turns those flags into its Boolean result.
Imports ADODB


Public Class fmMenuDisp
    '20140901 Add
    Public TypeNo As Object          'MenuItem的TypeNo
    Public ItemNo As Object          'MenuItem的ItemNo
    Public ItemName As Object        'MenuItem的品項名稱
    Public KPtype As Object          'MenuItem的品項KPtype
    Public ImgFile As Object         'MenuItem的圖檔
    Public ItemCode As Object        'MenuItem的ItemCode
    Public Remark As Object          'MenuItem的Remark

    ''' <summary>
    ''' Type chosen in SelectType mode; SelectType copies these into its ByRef arguments only when
    ''' mvFlag_OK is "Y".
    ''' </summary>
    Dim mvTypeName As Object
    Dim mvTypeNo As Object
    ''' <summary>
    ''' Either "" or "Y"; it is cleared by each item Select function and by Cancel, and set by item
    ''' clicks and by cmdAll.
    ''' </summary>
    Dim mvItemSelected As Object
    Dim mvOldRowSel As Object
    Dim mvNewRowSel As Object
    Dim mvFlag_OK As String '執行成功 回傳給Form Modal==True

    ''' <summary>
    ''' Multi-pick mode: each item-row click toggles that row's IsSelected state and yellow back
    ''' color while the dialog stays open, and cmdAll marks every item row and closes.
    ''' </summary>
    Public Function SelectItem() As Boolean
        'Select 題項
        On Error GoTo L1

        Const C_METHOD As String = "SelectItem"
        SelectItem = False


        mvFlag_OK = ""

        ' Must be set before ShowDialog, because fgList_Click branches on Tag while the dialog is
        ' open.
        Me.Tag = C_METHOD

        mvItemSelected = ""
        cmdAll.Visible = True
        ItemDisp()
        ' With highlighting off, the LightYellow back color set in fgList_Click is the only
        ' visible sign of which rows are picked.
        fgList.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        ' ShowDialog blocks until a handler closes the form. A closed dialog stays alive, so the fields
        ' still hold the pick afterwards.
        Me.ShowDialog()

        ' The result depends on mvItemSelected, not on OK. Cancel clears it, so toggling rows and
        ' then cancelling returns False.
        If mvItemSelected = "Y" Then
            SelectItem = True
        End If

        If mvFlag_OK = "" Then
            '放棄執行
        End If

L0:
        ' Runs on both the normal and error paths, so the All button is visible only while
        ' SelectItem's dialog is open.
        cmdAll.Visible = False
        Exit Function
L1:
        ErrorProc(C_METHOD)
        Resume L0
        Resume Next
    End Function

    ''' <summary>
    ''' Single-pick of a menu type from a flat list of MENUTYPE rows; on success the ByRef arguments
    ''' receive the type number and name.
    ''' </summary>
    Public Function SelectType(ByRef pvTypeNo As Object, ByRef pvTypeName As Object) As Boolean
        On Error GoTo L0

        Const C_METHOD As String = "SelectType"
        SelectType = False
        mvFlag_OK = ""
        Dim aRS As FitsRS
        Dim aWork As Object

        ' Rows = 1 keeps only the header row; the three columns hold TypeNo, TypeName and Remark,
        ' so column 1 is the type name read by the click and OK handlers.
        Me.fgList.Rows = 1
        Me.fgList.Cols = 3
        vSQL = "SELECT TypeNo, TypeName, Remark "
        vSQL = vSQL & " From MENUTYPE "
        vSQL = vSQL & "   ORDER BY TypeNo"
        aRS = goFC.Execute(vSQL, 0)
        While aRS.EOF = False
            aWork = aRS("TypeNo") & vbTab
            aWork = aWork & aRS("TypeName") & vbTab
            aWork = aWork & aRS("Remark")
            Me.fgList.AddItem(aWork)

            aRS.MoveNext()
        End While


        ' A single pick uses the grid's own highlight, unlike the item modes.
        fgList.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Always
        With Me.fgList
            .AutoSize(0, .Cols - 1)
        End With

        Me.Tag = C_METHOD
        Me.ShowDialog()

        ' SelectType reports a choice only when mvFlag_OK is "Y". That flag is set by OK or by a
        ' click on a type row.
        If mvFlag_OK = "" Then
            Exit Function
        End If
        pvTypeNo = mvTypeNo
        pvTypeName = mvTypeName
        SelectType = True

        Exit Function
L0:
        ' After the error is reported the function exits with its default False and the arguments
        ' unchanged.
        ErrorProc(C_METHOD)
        Exit Function
        Resume Next
    End Function

    ''' <summary>
    ''' Single-pick of one item from the type/item tree; a click on an item row records it and
    ''' closes the dialog at once.
    ''' </summary>
    Public Function SelectOneItem() As Boolean
        On Error GoTo L0

        Const C_METHOD As String = "SelectOneItem"
        SelectOneItem = False
        mvFlag_OK = ""

        Me.Tag = C_METHOD

        mvItemSelected = ""
        ItemDisp()
        fgList.HighLight = C1.Win.C1FlexGrid.HighLightEnum.Never
        Me.ShowDialog()

        ' A click on an item row sets both flags and closes the dialog. OK alone leaves
        ' mvItemSelected empty, so it returns False.
        If mvFlag_OK = "" Then
            Exit Function
        End If

        If mvItemSelected = "Y" Then
            SelectOneItem = True
        End If

        Exit Function
L0:
        ErrorProc(C_METHOD)
        Exit Function
        Resume Next
    End Function

    ''' <summary>
    ''' Builds a two-level tree, with each MENUTYPE row as a subtotal node followed by its MENUITEM
    ''' rows. For example, type 1 with two items and type 2 with one item give rows 1 (type), 2 and
    ''' 3 (items), 4 (type) and 5 (item).
    ''' </summary>
    Private Sub ItemDisp()
        On Error GoTo L1

        Const C_METHOD As String = "ItemDisp"

        Dim aRSType As FitsRS
        Dim aRSItem As FitsRS
        Dim aWork As Object
        Dim aTypeNo As Object

        ' Clears the previous contents but keeps the header row, so a form reused across calls
        ' shows no stale rows.
        Me.fgList.Rows = 1
        mvOldRowSel = 0
        mvNewRowSel = 0

        vSQL = "SELECT TypeNo, TypeName, Remark "
        vSQL = vSQL & " From MENUTYPE "
        vSQL = vSQL & "   ORDER BY TypeNo"
        aRSType = goFC.Execute(vSQL, 0)
        While aRSType.EOF = False
            aTypeNo = aRSType("TypeNo") & ""
            aWork = aTypeNo & vbTab
            aWork = aWork & aRSType("TypeName") & vbTab
            aWork = aWork & aRSType("Remark")
            Me.fgList.AddItem(aWork)
            ' IsSubtotal turns the row into an outline node that fgList_Click collapses or
            ' expands. RowData "X" marks a type row, which cmdOK_Click refuses to accept.
            Me.fgList.IsSubtotal(Me.fgList.Rows - 1) = True
            Me.fgList.RowData(Me.fgList.Rows - 1) = "X"
            '------------------------------------------------------------
            'MenuItem
            vSQL = "SELECT ItemNo, ItemName, "
            vSQL = vSQL & "    ItemCode, KPtype , ImgFile, Remark"
            vSQL = vSQL & "  From MENUITEM"
            ' One extra query runs per type row, so the item rows land directly under their own
            ' type node.
            vSQL = vSQL & "  WHERE TypeNo = " & ValFS(aTypeNo)
            vSQL = vSQL & "    ORDER BY ItemNo"
            aRSItem = goFC.Execute(vSQL, 0)
            While aRSItem.EOF = False

                ' Column 0 of an item row is read back as TypeNo by fgList_Click and cmdOK_Click.
                aWork = aTypeNo & vbTab   'Keep TypeNo for Update DB
                aWork = aWork & aRSItem("ItemNo") & vbTab
                aWork = aWork & aRSItem("ItemName") & vbTab         '顯示品相
                aWork = aWork & aRSItem("KPtype") & vbTab
                aWork = aWork & aRSItem("Remark") & vbTab
                aWork = aWork & aRSItem("ItemCode") & vbTab
                aWork = aWork & aRSItem("ImgFile") & vbTab

                Me.fgList.AddItem(aWork)
                ' "I" marks an item row, as opposed to "X" for a type row.
                Me.fgList.RowData(Me.fgList.Rows - 1) = "I"
                aRSItem.MoveNext()
            End While
            '------------------------------------------------------------
            aRSType.MoveNext()
        End While

        With Me.fgList
            ' Collapses the tree to the type level, so items show only after their type row is
            ' clicked.
            .Outline(0)
            .AutoSize(0, .Cols - 1)
        End With

L0:
        On Error Resume Next

        Exit Sub
L1:
        ErrorProc(C_METHOD)
        Resume L0
        Resume Next
    End Sub


    ''' <summary>
    ''' Runs once from the constructor, so grid style and header are fixed before any Select call
    ''' fills the rows.
    ''' </summary>
    Private Sub initForm()
        On Error GoTo L1

        Const C_METHOD As String = "InitForm:"
        Dim oToolTip As New System.Windows.Forms.ToolTip

        oToolTip.SetToolTip(lblProgID, App.UpdateDate)
        ' The sizer is switched off during setup and switched back on at L0, which runs after an
        ' error as well.
        C1SizerLight1.Enabled = False

        Cursor = Cursors.WaitCursor

        '----------------------------------------------------------
        With fgList
            .OutlineBar = C1.Win.C1FlexGrid.Classic.OutlineBarSettings.flexOutlineBarComplete
            ' Spill merging lets long text run on into empty cells to its right, such as a type
            ' name on a node row.
            .MergeCells = C1.Win.C1FlexGrid.Classic.MergeSettings.flexMergeSpill
            .GridLines = C1.Win.C1FlexGrid.Classic.GridStyleSettings.flexGridNone
        End With
        FGSetHeader(fgList, _T("No|Menu類別|品項名稱|", ""))

        Call initCaption(Me, False)

        Me.Text = ""
        lblProgID.Text = App.EXEName
        lblDate.Text = Format(Now, "yyyy-MM-dd")
        Cursor = Cursors.Default

L0:
        On Error Resume Next
        C1SizerLight1.Enabled = True
        Exit Sub
L1:
        ErrorProc(C_METHOD)
        Resume L0
        Resume Next
    End Sub

    Private Sub fmMenuDisp_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Shows a running clock on the form.
        lblMode.Text = Format(Now, "HH:mm:ss")
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        On Error Resume Next
        ' Only mvItemSelected is cleared; mvFlag_OK stays as the Select function reset it, so
        ' Cancel before any pick makes every mode return False.
        mvItemSelected = ""
        Me.Close()
    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call.
        initForm()
    End Sub
    ''' <summary>
    ''' Accepts the grid's current row as the pick, which sets mvFlag_OK for SelectType and
    ''' SelectOneItem.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        On Error GoTo L1

        Const C_METHOD As String = "cmdOK_Click"

        Dim aTmp As String
        Dim aKey As String
        Dim i As Object

        aTmp = ""
        aKey = ""

        i = Me.fgList.Row

        ' Row 0 is the header, and a value below 1 means no data row is current, so OK does
        ' nothing and the dialog stays open.
        If i < 1 Then Exit Sub
        ' Type nodes cannot be accepted with OK; the user must move to an item row first.
        If Me.fgList.RowData(i) = "X" Then Exit Sub '不能選TypeRow
        TypeNo = Me.fgList.Item(i, 0)
        ItemName = Me.fgList.Item(i, 2)
        mvTypeNo = Me.fgList.Item(i, 0)
        mvTypeName = Me.fgList.Item(i, 1)
        mvFlag_OK = "Y"
        Me.Close()

L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc(C_METHOD)
        Resume L0
        Resume Next
    End Sub

    ''' <summary>
    ''' Marks every row that is not a type node as selected, then flags a pick and closes, so
    ''' SelectItem returns True.
    ''' </summary>
    Private Sub cmdAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAll.Click
        On Error GoTo L1

        Const C_METHOD As String = "fmMenuDisp_cmdAll_Click"

        Dim i As Integer

        For i = 1 To Me.fgList.Rows - 1
            If Me.fgList.IsSubtotal(i) = False Then
                Me.fgList.IsSelected(i) = True
            End If
        Next
        mvItemSelected = "Y"
        Me.Close()
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc(C_METHOD)
        Resume L0
        Resume Next
    End Sub

    Private Sub fgList_AfterSelChange(ByVal sender As Object, ByVal e As C1.Win.C1FlexGrid.RangeEventArgs) Handles fgList.AfterSelChange
        On Error GoTo L1

        Const C_METHOD As String = "fgList_AfterSelChange"

        Dim aTmp As String
        Dim aKey As String

        aTmp = ""
        aKey = ""


L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc(C_METHOD)
        Resume L0
        Resume Next
    End Sub

    Private Sub fgList_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles fgList.Click
        On Error GoTo L1

        Const C_METHOD As String = "fmMenuDisp_fgList_Click"

        Dim i As Object
        Dim aKey As String

        aKey = ""
        i = Me.fgList.Row '// Get Curr Row
        If i < 1 Then Exit Sub ' // Row 不可能為零

        ' A click on a type node only folds or unfolds it; it never records a pick or closes the
        ' dialog.
        If Me.fgList.IsSubtotal(i) = True Then
            ' // Subtotal Row 切換 抽上/展開
            If Me.fgList.IsCollapsed(i) = True Then
                Me.fgList.IsCollapsed(i) = False
            Else
                Me.fgList.IsCollapsed(i) = True
            End If
            Exit Sub
        End If

        ' Tag holds the name of the Select method that opened the dialog. These case strings must
        ' match those C_METHOD values exactly, or a click falls through to Close without recording
        ' a pick.
        Select Case Tag
            Case "SelectOneItem"
                TypeNo = Me.fgList.Item(i, 0)
                ItemName = Me.fgList.Item(i, 2)
                mvItemSelected = "Y"
                mvFlag_OK = "Y"

            Case "SelectType"
                mvTypeNo = Me.fgList.Item(i, 0)
                mvTypeName = Me.fgList.Item(i, 1)
                mvFlag_OK = "Y"

            Case "SelectItem"
                TypeNo = Me.fgList.Item(i, 0)
                ItemName = Me.fgList.Item(i, 2)
                aKey = "click row = " & i
                Me.lblMsg.Text = aKey
                ' IsSelected and the back color are switched together, so the yellow color always
                ' matches the row's selected state.
                If Me.fgList.IsSelected(i) = False Then
                    Me.fgList.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, i, 0, i, Me.fgList.Cols - 1) = Color.LightYellow
                    Me.fgList.IsSelected(i) = True
                Else
                    Me.fgList.Cell(C1.Win.C1FlexGrid.Classic.CellPropertySettings.flexcpBackColor, i, 0, i, Me.fgList.Cols - 1) = Me.fgList.BackColor
                    Me.fgList.IsSelected(i) = False
                End If
                ' Set on every toggle, including when a row is switched off, so SelectItem returns
                ' True once any item row has been clicked.
                mvItemSelected = "Y"
                Exit Sub
        End Select

        ' Reached for SelectOneItem and SelectType clicks, which record one pick and end the
        ' dialog.
        Me.Close()
L0:
        On Error Resume Next
        Exit Sub
L1:
        ErrorProc(C_METHOD)
        Resume L0
        Resume Next
    End Sub

End Class
