' A small stand-in, written for this project, for the third-party grid control that cannot be had
' here. It is a DataGridView underneath: row 0 of the grid is the column header row, so data row r
' is DataGridView row r - 1. Only the members the program calls are here.
Namespace C1.Win.C1FlexGrid
    Public Enum VisualStyle
        Office2010Blue
    End Enum

    Public Enum HighLightEnum
        Never
        Always
    End Enum

    Public Enum TextAlignEnum
        LeftCenter
        CenterCenter
        RightCenter
    End Enum

    Public Enum ScrollFlags
        DelayedScroll
    End Enum

    ''' <summary>
    ''' Only the top-left corner is held here. C1FlexGrid's CellRange also has r2 and c2 for the
    ''' opposite corner.
    ''' </summary>
    Public Structure CellRange
        Public r1, c1 As Integer
    End Structure

    ''' <summary>Row and column of the cell; Cancel stops the action.</summary>
    Public Class RowColEventArgs
        Inherits System.ComponentModel.CancelEventArgs
        Public ReadOnly Row, Col As Integer
        Public Sub New(ByVal r As Integer, ByVal c As Integer)
            Row = r : Col = c
        End Sub
    End Class

    Public Class ValidateEditEventArgs
        Inherits RowColEventArgs
        Public Sub New(ByVal r As Integer, ByVal c As Integer)
            MyBase.New(r, c)
        End Sub
    End Class

    Public Class RangeEventArgs
        Inherits EventArgs
        Public ReadOnly OldRange, NewRange As CellRange
        Public Sub New(ByVal o As CellRange, ByVal n As CellRange)
            OldRange = o : NewRange = n
        End Sub
    End Class
End Namespace

Namespace C1.Win.C1FlexGrid.Classic
    Public Enum SelModeSettings
        flexSelectionFree = 0
        flexSelectionByRow = 1
        flexSelectionListBox = 3
    End Enum

    Public Enum EditableSettings
        flexEDNone
        flexEDKbdMouse = 2
    End Enum

    Public Enum ExplorerBarSettings
        flexExNone
        flexExSort
    End Enum

    Public Enum AlignmentSettings
        flexAlignLeftCenter
        flexAlignCenterCenter
        flexAlignRightCenter
    End Enum

    Public Enum CellPropertySettings
        flexcpBackColor
    End Enum

    Public Enum OutlineBarSettings
        flexOutlineBarNone
        flexOutlineBarComplete
    End Enum

    Public Enum MergeSettings
        flexMergeSpill
    End Enum

    Public Enum GridStyleSettings
        flexGridNone
    End Enum

    Public Enum TabBehaviorSettings
        None
    End Enum

    Public Class C1FlexGridClassic
        Inherits DataGridView

        ''' <summary>Before a cell edit starts; Cancel keeps the cell from being edited.</summary>
        Public Event BeforeEdit As EventHandler(Of RowColEventArgs)
        ''' <summary>When an edit is committed. The cell still holds the old value and EditText the
        ''' typed one (the handler may change it); Cancel keeps the old value, otherwise EditText
        ''' becomes the cell value.</summary>
        Public Event ValidateEdit As EventHandler(Of ValidateEditEventArgs)
        ''' <summary>After the current cell moves to another data cell.</summary>
        Public Event AfterRowColChange As EventHandler(Of RangeEventArgs)
        Public Event AfterSelChange As EventHandler(Of RangeEventArgs)

        ' Set by the designer; they change nothing here.
        Public Property StyleInfo As String
        Public Property VisualStyle As VisualStyle
        Public Property TreeColor As Color
        Public Property GridColorFixed As Color
        Public Property SheetBorder As Color
        Public Property NodeOpenPicture As Image
        Public Property NodeClosedPicture As Image
        Public Property OutlineCol As Integer
        Public Property ScrollOptions As ScrollFlags
        Public Property TabBehavior As TabBehaviorSettings
        Public Property MergeCells As MergeSettings
        Public Property GridLines As GridStyleSettings

        ''' <summary>flexEDNone: no cell can be edited.</summary>
        Public Property Editable As EditableSettings

        Private mColumnInfo As String
        Private mFixed As Integer = 1
        Private mSel As SelModeSettings
        Private mExplorer As ExplorerBarSettings
        Private mHigh As HighLightEnum = HighLightEnum.Always
        Private mOutline As OutlineBarSettings
        Private mExtend As Boolean
        Private mSelBack As Color = SystemColors.Highlight
        Private mSelFore As Color = SystemColors.HighlightText
        Private mOld As Object
        Private mEditText As String = ""
        Private mCommit As Boolean
        Private mExtending As Boolean
        Private mRC As CellRange

        ' What the grid keeps per data row, in DataGridViewRow.Tag.
        Private Class RowInfo
            Public Data As Object
            Public Subtotal, Collapsed, Selected As Boolean
        End Class

        Public Sub New()
            AllowUserToAddRows = False
            AllowUserToDeleteRows = False
            AllowUserToResizeRows = False
            RowHeadersVisible = False
            EnableHeadersVisualStyles = False
            ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
            MyBase.SelectionMode = DataGridViewSelectionMode.CellSelect
        End Sub

        ''' <summary>Text of a cell; row 0 is the header caption. col may be a column index or a
        ''' DataGridView column Name.</summary>
        Default Public Shadows Property Item(ByVal row As Integer, ByVal col As Object) As Object
            Get
                ' Cell values are kept as text here: the getter always gives a string, and the
                ' setter stores DBNull as an empty string and anything else as its text.
                ' C1FlexGrid keeps and returns the object that was stored.
                Dim c As Integer = ColIndex(col)
                If row = 0 Then Return Columns(c).HeaderText
                Return MyBase.Rows(row - 1).Cells(c).Value & ""
            End Get
            Set(ByVal value As Object)
                Dim c As Integer = ColIndex(col)
                Dim s As String = If(IsDBNull(value), "", value & "")
                If row = 0 Then
                    Columns(c).HeaderText = s
                Else
                    MyBase.Rows(row - 1).Cells(c).Value = s
                End If
            End Set
        End Property

        Private Function ColIndex(ByVal col As Object) As Integer
            If TypeOf col Is String AndAlso Not IsNumeric(col) Then
                For Each k As DataGridViewColumn In Columns
                    If String.Compare(k.Name, col, True) = 0 Then Return k.Index
                Next
            End If
            Return CInt(col)
        End Function

        ''' <summary>Row count including the header row; 1 clears the data rows.</summary>
        Public Shadows Property Rows As Integer
            Get
                Return MyBase.Rows.Count + 1
            End Get
            Set(ByVal value As Integer)
                If value <= 1 Then
                    MyBase.Rows.Clear()
                    Return
                End If
                While MyBase.Rows.Count > value - 1
                    MyBase.Rows.RemoveAt(MyBase.Rows.Count - 1)
                End While
                If MyBase.Rows.Count < value - 1 Then MyBase.Rows.Add(value - 1 - MyBase.Rows.Count)
            End Set
        End Property

        Public Property Cols As Integer
            Get
                Return ColumnCount
            End Get
            Set(ByVal value As Integer)
                ColumnCount = value
                FixColumns()
            End Set
        End Property

        ''' <summary>The first two numbers are the column count and the fixed column count.</summary>
        Public Property ColumnInfo As String
            Get
                Return mColumnInfo
            End Get
            Set(ByVal value As String)
                mColumnInfo = value
                Dim a() As String = Split(value, ",")
                Cols = Val(a(0))
                If a.Length > 1 Then FixedCols = Val(a(1))
            End Set
        End Property

        ''' <summary>The first columns, shown in the header colour and never edited.</summary>
        Public Property FixedCols As Integer
            Get
                Return mFixed
            End Get
            Set(ByVal value As Integer)
                mFixed = value
                FixColumns()
            End Set
        End Property

        Public Property ExplorerBar As ExplorerBarSettings
            Get
                Return mExplorer
            End Get
            Set(ByVal value As ExplorerBarSettings)
                mExplorer = value
                FixColumns()
            End Set
        End Property

        ''' <summary>The last visible column fills the rest of the grid's width.</summary>
        Public Property ExtendLastCol As Boolean
            Get
                Return mExtend
            End Get
            Set(ByVal value As Boolean)
                mExtend = value
                FixColumns()
            End Set
        End Property

        Private Sub FixColumns()
            For Each k As DataGridViewColumn In Columns
                k.SortMode = If(mExplorer = ExplorerBarSettings.flexExSort, DataGridViewColumnSortMode.Automatic, DataGridViewColumnSortMode.NotSortable)
                ' Fixed columns only get the header colour here and are left unfrozen, so they
                ' scroll sideways with the other columns. C1FlexGrid keeps its fixed columns in
                ' place while the grid scrolls.
                k.DefaultCellStyle.BackColor = If(k.Index < mFixed, BackColorFixed, Color.Empty)
            Next
            Extend()
        End Sub

        ' ExtendLastCol: widen the last visible column to the grid's right edge.
        Private Sub Extend()
            Dim vis = Columns.Cast(Of DataGridViewColumn).Where(Function(k) k.Visible)
            If Not mExtend OrElse mExtending OrElse Not vis.Any() Then Return
            Dim w As Integer = ClientSize.Width - 2 - vis.Sum(Function(k) k.Width) + vis.Last.Width
            If RowHeadersVisible Then w -= RowHeadersWidth
            If VerticalScrollBar.Visible Then w -= VerticalScrollBar.Width
            mExtending = True
            If w > vis.Last.MinimumWidth Then vis.Last.Width = w
            mExtending = False
        End Sub

        Protected Overrides Sub OnSizeChanged(ByVal e As EventArgs)
            MyBase.OnSizeChanged(e)
            Extend()
        End Sub

        Protected Overrides Sub OnColumnWidthChanged(ByVal e As DataGridViewColumnEventArgs)
            MyBase.OnColumnWidthChanged(e)
            Extend()
        End Sub

        ''' <summary>Current row (-1 when none); setting 0 leaves no current cell.</summary>
        Public Property Row As Integer
            Get
                Return If(CurrentCell Is Nothing, -1, CurrentCell.RowIndex + 1)
            End Get
            Set(ByVal value As Integer)
                MoveTo(value, Col)
            End Set
        End Property

        Public Property Col As Integer
            Get
                Return If(CurrentCell Is Nothing, -1, CurrentCell.ColumnIndex)
            End Get
            Set(ByVal value As Integer)
                MoveTo(Row, value)
            End Set
        End Property

        Private Sub MoveTo(ByVal r As Integer, ByVal c As Integer)
            If r < 1 Then
                CurrentCell = Nothing
                Return
            End If
            If c < 0 OrElse c >= ColumnCount OrElse Not Columns(c).Visible Then
                c = Columns.Cast(Of DataGridViewColumn).First(Function(k) k.Visible).Index
            End If
            CurrentCell = MyBase.Rows(r - 1).Cells(c)
        End Sub

        ''' <summary>First data row shown at the top (-1 when none).</summary>
        Public Property TopRow As Integer
            Get
                Return If(FirstDisplayedScrollingRowIndex < 0, -1, FirstDisplayedScrollingRowIndex + 1)
            End Get
            Set(ByVal value As Integer)
                If value >= 1 AndAlso MyBase.Rows(value - 1).Visible Then FirstDisplayedScrollingRowIndex = value - 1
            End Set
        End Property

        ''' <summary>Adds a row from tab-separated text (fields past the last column are dropped),
        ''' at the end or before data row index.</summary>
        Public Sub AddItem(ByVal item As String, Optional ByVal index As Integer = -1)
            Dim f() As String = Split(item, vbTab)
            Dim r As Integer
            If index >= 1 Then
                r = index - 1
                MyBase.Rows.Insert(r, 1)
            Else
                r = MyBase.Rows.Add()
            End If
            For c As Integer = 0 To Math.Min(f.Length, ColumnCount) - 1
                MyBase.Rows(r).Cells(c).Value = f(c)
            Next
        End Sub

        ''' <summary>Removes the row. In list box mode the other rows keep their selection (the
        ''' current cell moving off the removed row would otherwise select the row it lands on).</summary>
        Public Sub RemoveItem(ByVal row As Integer)
            Dim sel = MyBase.Rows.Cast(Of DataGridViewRow).Where(Function(g) g.Selected AndAlso g.Index <> row - 1).ToList()
            MyBase.Rows.RemoveAt(row - 1)
            If mSel <> SelModeSettings.flexSelectionListBox Then Return
            ClearSelection()
            sel.ForEach(Sub(g) g.Selected = True)
        End Sub

        Public Property ColHidden(ByVal c As Integer) As Boolean
            Get
                Return Not Columns(c).Visible
            End Get
            Set(ByVal value As Boolean)
                Columns(c).Visible = Not value
                FixColumns()
            End Set
        End Property

        ''' <summary>Column width in pixels.</summary>
        Public Property ColWidth(ByVal c As Integer) As Integer
            Get
                Return Columns(c).Width
            End Get
            Set(ByVal value As Integer)
                Columns(c).Width = value
            End Set
        End Property

        ''' <summary>Takes an AlignmentSettings or a TextAlignEnum value (left, centre or right).</summary>
        Public Property ColAlignment(ByVal c As Integer) As Object
            Get
                ' The getter gives back a DataGridViewContentAlignment. C1FlexGridClassic gives an
                ' AlignmentSettings value.
                Return Columns(c).DefaultCellStyle.Alignment
            End Get
            Set(ByVal value As Object)
                Dim s As String = value.ToString()
                Columns(c).DefaultCellStyle.Alignment = If(s.Contains("Right"), DataGridViewContentAlignment.MiddleRight,
                    If(s.Contains("Left"), DataGridViewContentAlignment.MiddleLeft, DataGridViewContentAlignment.MiddleCenter))
            End Set
        End Property

        ''' <summary>A numeric type makes header-click sorting compare numbers.</summary>
        Public Property ColDataType(ByVal c As Integer) As Type
            Get
                Return Columns(c).Tag
            End Get
            Set(ByVal value As Type)
                Columns(c).Tag = value
            End Set
        End Property

        Protected Overrides Sub OnSortCompare(ByVal e As DataGridViewSortCompareEventArgs)
            If e.Column.Tag IsNot Nothing AndAlso e.Column.Tag IsNot GetType(String) Then
                e.SortResult = Val(e.CellValue1 & "").CompareTo(Val(e.CellValue2 & ""))
                e.Handled = True
            End If
            MyBase.OnSortCompare(e)
        End Sub

        ''' <summary>Fits the widths of columns c1 to c2 (c2 below 0: to the last column) to the
        ''' text of all rows, hidden ones too.</summary>
        Public Shadows Sub AutoSize(ByVal c1 As Integer, Optional ByVal c2 As Integer = -2)
            If c2 = -2 Then c2 = c1
            If c2 < 0 OrElse c2 >= ColumnCount Then c2 = ColumnCount - 1
            For c As Integer = c1 To c2
                Dim w As Integer = TextRenderer.MeasureText(Columns(c).HeaderText, Font).Width + 20
                For Each g As DataGridViewRow In MyBase.Rows
                    w = Math.Max(w, TextRenderer.MeasureText(g.Cells(c).Value & "", If(g.DefaultCellStyle.Font, Font)).Width + 8)
                Next
                Columns(c).Width = w
            Next
            Extend()
        End Sub

        ''' <summary>Free: cells; by row: one whole row; list box: rows picked like a list box
        ''' (Ctrl toggles, Shift extends).</summary>
        Public Shadows Property SelectionMode As SelModeSettings
            Get
                Return mSel
            End Get
            Set(ByVal value As SelModeSettings)
                mSel = value
                MyBase.SelectionMode = If(value = SelModeSettings.flexSelectionFree, DataGridViewSelectionMode.CellSelect, DataGridViewSelectionMode.FullRowSelect)
                MultiSelect = value <> SelModeSettings.flexSelectionByRow
            End Set
        End Property

        ''' <summary>In list box mode the row's selection; otherwise a mark kept per row that
        ''' clicks do not change.</summary>
        Public Property IsSelected(ByVal row As Integer) As Boolean
            Get
                If mSel = SelModeSettings.flexSelectionListBox Then Return MyBase.Rows(row - 1).Selected
                Return Info(row).Selected
            End Get
            Set(ByVal value As Boolean)
                If mSel = SelModeSettings.flexSelectionListBox Then
                    MyBase.Rows(row - 1).Selected = value
                Else
                    Info(row).Selected = value
                End If
            End Set
        End Property

        ''' <summary>Number of rows for which IsSelected is True.</summary>
        Public Shadows ReadOnly Property SelectedRows As Integer
            Get
                Dim n As Integer
                For r As Integer = 1 To MyBase.Rows.Count
                    If IsSelected(r) Then n += 1
                Next
                Return n
            End Get
        End Property

        Private Function Info(ByVal row As Integer) As RowInfo
            Dim g As DataGridViewRow = MyBase.Rows(row - 1)
            If g.Tag Is Nothing Then g.Tag = New RowInfo
            Return g.Tag
        End Function

        Public Property RowData(ByVal row As Integer) As Object
            Get
                Return Info(row).Data
            End Get
            Set(ByVal value As Object)
                Info(row).Data = value
            End Set
        End Property

        ''' <summary>Outline node row (bold). A collapsed node hides the rows below it up to the
        ''' next node.</summary>
        Public Property IsSubtotal(ByVal row As Integer) As Boolean
            Get
                Return Info(row).Subtotal
            End Get
            Set(ByVal value As Boolean)
                Info(row).Subtotal = value
                MyBase.Rows(row - 1).DefaultCellStyle.Font = If(value, New Font(Font, FontStyle.Bold), Nothing)
            End Set
        End Property

        Public Property IsCollapsed(ByVal row As Integer) As Boolean
            Get
                Return Info(row).Collapsed
            End Get
            Set(ByVal value As Boolean)
                Info(row).Collapsed = value
                ShowTree()
            End Set
        End Property

        ''' <summary>Outline(0) collapses every node; a higher level opens them all.</summary>
        Public Sub Outline(ByVal level As Integer)
            For r As Integer = 1 To MyBase.Rows.Count
                If IsSubtotal(r) Then Info(r).Collapsed = level < 1
            Next
            ShowTree()
        End Sub

        ''' <summary>Shows + / - for the nodes in the row headers.</summary>
        Public Property OutlineBar As OutlineBarSettings
            Get
                Return mOutline
            End Get
            Set(ByVal value As OutlineBarSettings)
                mOutline = value
                RowHeadersVisible = value <> OutlineBarSettings.flexOutlineBarNone
            End Set
        End Property

        Private Sub ShowTree()
            Dim hide As Boolean
            For r As Integer = 1 To MyBase.Rows.Count
                Dim g As DataGridViewRow = MyBase.Rows(r - 1)
                If Info(r).Subtotal Then
                    hide = Info(r).Collapsed
                    g.HeaderCell.Value = If(hide, "+", "-")
                ElseIf g.Visible = hide Then
                    If hide AndAlso CurrentCell IsNot Nothing AndAlso CurrentCell.RowIndex = r - 1 Then CurrentCell = Nothing
                    g.Visible = Not hide
                End If
            Next
        End Sub

        ''' <summary>Back colour of the cells r1,c1 to r2,c2.</summary>
        Public Property Cell(ByVal setting As CellPropertySettings, ByVal r1 As Integer, ByVal c1 As Integer,
                             Optional ByVal r2 As Integer = -1, Optional ByVal c2 As Integer = -1) As Object
            Get
                ' The setting argument is ignored, so every read or write works on the back
                ' colour. C1FlexGridClassic's Cell acts on whichever CellPropertySettings value is
                ' passed.
                Return MyBase.Rows(r1 - 1).Cells(c1).Style.BackColor
            End Get
            Set(ByVal value As Object)
                If r2 < 0 Then r2 = r1
                If c2 < 0 Then c2 = c1
                For r As Integer = r1 To r2
                    For c As Integer = c1 To c2
                        With MyBase.Rows(r - 1).Cells(c).Style
                            .BackColor = value
                            If mHigh = HighLightEnum.Never Then .SelectionBackColor = value
                        End With
                    Next
                Next
            End Set
        End Property

        ''' <summary>Never: selected cells look like the others.</summary>
        Public Property HighLight As HighLightEnum
            Get
                Return mHigh
            End Get
            Set(ByVal value As HighLightEnum)
                mHigh = value
                SetSelColors()
            End Set
        End Property

        Private Sub SetSelColors()
            Dim never As Boolean = mHigh = HighLightEnum.Never
            DefaultCellStyle.SelectionBackColor = If(never, DefaultCellStyle.BackColor, mSelBack)
            DefaultCellStyle.SelectionForeColor = If(never, DefaultCellStyle.ForeColor, mSelFore)
        End Sub

        ''' <summary>Cell back colour.</summary>
        Public Shadows Property BackColor As Color
            Get
                Return DefaultCellStyle.BackColor
            End Get
            Set(ByVal value As Color)
                DefaultCellStyle.BackColor = value
                SetSelColors()
            End Set
        End Property

        Public Shadows Property ForeColor As Color
            Get
                Return DefaultCellStyle.ForeColor
            End Get
            Set(ByVal value As Color)
                DefaultCellStyle.ForeColor = value
                SetSelColors()
            End Set
        End Property

        Public Property BackColorSel As Color
            Get
                Return mSelBack
            End Get
            Set(ByVal value As Color)
                mSelBack = value
                SetSelColors()
            End Set
        End Property

        Public Property ForeColorSel As Color
            Get
                Return mSelFore
            End Get
            Set(ByVal value As Color)
                mSelFore = value
                SetSelColors()
            End Set
        End Property

        Public Property BackColorAlternate As Color
            Get
                Return AlternatingRowsDefaultCellStyle.BackColor
            End Get
            Set(ByVal value As Color)
                AlternatingRowsDefaultCellStyle.BackColor = value
            End Set
        End Property

        ''' <summary>Back colour of the header row and the fixed columns.</summary>
        Public Property BackColorFixed As Color
            Get
                Return ColumnHeadersDefaultCellStyle.BackColor
            End Get
            Set(ByVal value As Color)
                ColumnHeadersDefaultCellStyle.BackColor = value
                FixColumns()
            End Set
        End Property

        Public Property RowHeightMin As Integer
            Get
                Return RowTemplate.Height
            End Get
            Set(ByVal value As Integer)
                ' Only the row template changes here, so just rows added afterwards get the new
                ' height. In C1FlexGrid, RowHeightMin applies to every row.
                RowTemplate.Height = value
            End Set
        End Property

        ''' <summary>Grid row and column under the mouse (row 0: header; -1: none).</summary>
        Public ReadOnly Property MouseRow As Integer
            Get
                Dim h As HitTestInfo = MouseHit()
                If h.Type = DataGridViewHitTestType.ColumnHeader Then Return 0
                Return If(h.RowIndex < 0, -1, h.RowIndex + 1)
            End Get
        End Property

        Public ReadOnly Property MouseCol As Integer
            Get
                Return MouseHit().ColumnIndex
            End Get
        End Property

        Private Function MouseHit() As HitTestInfo
            Dim p As Point = PointToClient(MousePosition)
            Return HitTest(p.X, p.Y)
        End Function

        ''' <summary>Text in the cell editor; during ValidateEdit the text about to be stored.</summary>
        Public Property EditText As String
            Get
                If IsCurrentCellInEditMode Then Return EditingControl.Text
                Return mEditText
            End Get
            Set(ByVal value As String)
                mEditText = value
                If IsCurrentCellInEditMode Then EditingControl.Text = value
            End Set
        End Property

        Protected Overrides Sub OnCellBeginEdit(ByVal e As DataGridViewCellCancelEventArgs)
            Dim a As New RowColEventArgs(e.RowIndex + 1, e.ColumnIndex)
            a.Cancel = Editable = EditableSettings.flexEDNone OrElse e.ColumnIndex < mFixed
            If Not a.Cancel Then RaiseEvent BeforeEdit(Me, a)
            e.Cancel = a.Cancel
            mOld = MyBase.Rows(e.RowIndex).Cells(e.ColumnIndex).Value
            mCommit = False
            MyBase.OnCellBeginEdit(e)
        End Sub

        Protected Overrides Sub OnCellValidating(ByVal e As DataGridViewCellValidatingEventArgs)
            If IsCurrentCellInEditMode Then mCommit = True
            MyBase.OnCellValidating(e)
        End Sub

        ' The edit is committed by now: put the old value back, ask ValidateEdit, then store.
        Protected Overrides Sub OnCellEndEdit(ByVal e As DataGridViewCellEventArgs)
            If mCommit Then
                mCommit = False
                Dim g As DataGridViewCell = MyBase.Rows(e.RowIndex).Cells(e.ColumnIndex)
                mEditText = g.Value & ""
                g.Value = mOld
                Dim a As New ValidateEditEventArgs(e.RowIndex + 1, e.ColumnIndex)
                RaiseEvent ValidateEdit(Me, a)
                If Not a.Cancel AndAlso e.RowIndex < MyBase.Rows.Count Then MyBase.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = mEditText
            End If
            MyBase.OnCellEndEdit(e)
        End Sub

        ' Cell text is drawn as it is: an "&" is not taken as a mnemonic prefix.
        Protected Overrides Sub OnCellPainting(ByVal e As DataGridViewCellPaintingEventArgs)
            MyBase.OnCellPainting(e)
            If e.RowIndex < 0 OrElse e.ColumnIndex < 0 OrElse InStr(e.FormattedValue & "", "&") = 0 Then Return
            e.Paint(e.CellBounds, DataGridViewPaintParts.All And Not DataGridViewPaintParts.ContentForeground)
            Dim c As Color = If((e.State And DataGridViewElementStates.Selected) <> 0, e.CellStyle.SelectionForeColor, e.CellStyle.ForeColor)
            TextRenderer.DrawText(e.Graphics, e.FormattedValue & "", e.CellStyle.Font, e.CellBounds, c, TextFormatFlags.NoPrefix Or TextFormatFlags.VerticalCenter)
            e.Handled = True
        End Sub

        Protected Overrides Sub OnCurrentCellChanged(ByVal e As EventArgs)
            MyBase.OnCurrentCellChanged(e)
            Dim n As New CellRange With {.r1 = Row, .c1 = Col}
            If n.r1 < 1 Then Return
            RaiseEvent AfterRowColChange(Me, New RangeEventArgs(mRC, n))
            mRC = n
        End Sub

        Protected Overrides Sub OnSelectionChanged(ByVal e As EventArgs)
            MyBase.OnSelectionChanged(e)
            Dim n As New CellRange With {.r1 = Row, .c1 = Col}
            ' Both ranges are the current cell here, so OldRange never holds the selection from
            ' before the change as it does in C1FlexGrid.
            RaiseEvent AfterSelChange(Me, New RangeEventArgs(n, n))
        End Sub
    End Class
End Namespace
