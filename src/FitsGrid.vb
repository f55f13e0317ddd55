''' <summary>
''' Wraps one grid so its columns can be reached by name (ColNames) as well as by index. Row 0 holds
''' the captions; data rows run from 1 to LastRow.
''' </summary>
Public Class FitsGrid
    Private moGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic
    Private msColNames() As String = {}

    Public Sub New(ByVal poGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic)
        moGrid = poGrid
    End Sub

    ''' <summary>
    ''' Captions separated by "|", each optionally led by ^, &gt; or &lt; for its alignment. It also
    ''' sets the column count and keeps only the caption row.
    ''' </summary>
    Public WriteOnly Property FormatString() As String
        Set(ByVal value As String)
            FGSetHeader(moGrid, value)
        End Set
    End Property

    ''' <summary>
    ''' Column names separated by "|", in column order, matched without regard to case. The grid's
    ''' columns take the same names, so the grid itself also reads a cell by column name.
    ''' </summary>
    Public WriteOnly Property ColNames() As String
        Set(ByVal value As String)
            msColNames = Split(value, "|")
            For I As Integer = 0 To Math.Min(msColNames.Length, moGrid.Cols) - 1
                moGrid.Columns(I).Name = msColNames(I)
            Next
        End Set
    End Property

    ''' <summary>
    ''' The index of the named column, or -1 when no column has that name.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal psColName As String) As Integer
        Get
            Return Array.FindIndex(msColNames, Function(s) String.Compare(s, psColName, True) = 0)
        End Get
    End Property

    ''' <summary>
    ''' A cell by column index or column name; an empty cell reads as "".
    ''' </summary>
    Default Public Property Item(ByVal piRow As Integer, ByVal pvCol As Object) As Object
        Get
            Return moGrid(piRow, ColOf(pvCol))
        End Get
        Set(ByVal value As Object)
            moGrid(piRow, ColOf(pvCol)) = value
        End Set
    End Property

    Private Function ColOf(ByVal pvCol As Object) As Integer
        If TypeOf pvCol Is String Then Return Item(CStr(pvCol))
        Return pvCol
    End Function

    Public ReadOnly Property ColumnName(ByVal piCol As Integer) As String
        Get
            Return msColNames(piCol)
        End Get
    End Property

    Public Property Rows() As Integer
        Get
            Return moGrid.Rows
        End Get
        Set(ByVal value As Integer)
            moGrid.Rows = value
        End Set
    End Property

    Public WriteOnly Property Cols() As Integer
        Set(ByVal value As Integer)
            moGrid.Cols = value
        End Set
    End Property

    Public ReadOnly Property LastRow() As Integer
        Get
            Return moGrid.Rows - 1
        End Get
    End Property

    Public Property Row() As Integer
        Get
            Return moGrid.Row
        End Get
        Set(ByVal value As Integer)
            moGrid.Row = value
        End Set
    End Property

    Public ReadOnly Property Col() As Integer
        Get
            Return moGrid.Col
        End Get
    End Property

    Public WriteOnly Property TopRow() As Integer
        Set(ByVal value As Integer)
            moGrid.TopRow = value
        End Set
    End Property

    Public WriteOnly Property FixedCols() As Integer
        Set(ByVal value As Integer)
            moGrid.FixedCols = value
        End Set
    End Property

    Public WriteOnly Property SelectionMode() As C1.Win.C1FlexGrid.Classic.SelModeSettings
        Set(ByVal value As C1.Win.C1FlexGrid.Classic.SelModeSettings)
            moGrid.SelectionMode = value
        End Set
    End Property

    Public WriteOnly Property Editable() As C1.Win.C1FlexGrid.Classic.EditableSettings
        Set(ByVal value As C1.Win.C1FlexGrid.Classic.EditableSettings)
            moGrid.Editable = value
        End Set
    End Property

    Public WriteOnly Property ExplorerBar() As C1.Win.C1FlexGrid.Classic.ExplorerBarSettings
        Set(ByVal value As C1.Win.C1FlexGrid.Classic.ExplorerBarSettings)
            moGrid.ExplorerBar = value
        End Set
    End Property

    Public WriteOnly Property ColAlign(ByVal piCol As Integer) As C1.Win.C1FlexGrid.TextAlignEnum
        Set(ByVal value As C1.Win.C1FlexGrid.TextAlignEnum)
            moGrid.ColAlignment(piCol) = value
        End Set
    End Property

    Public WriteOnly Property ColWidth(ByVal pvCol As Object) As Integer
        Set(ByVal value As Integer)
            moGrid.ColWidth(ColOf(pvCol)) = value
        End Set
    End Property

    Public WriteOnly Property ColHidden(ByVal pvCol As Object) As Boolean
        Set(ByVal value As Boolean)
            moGrid.ColHidden(ColOf(pvCol)) = value
        End Set
    End Property

    ''' <summary>
    ''' Fits the widths of columns piCol1 to piCol2; a negative piCol2 means the last column.
    ''' </summary>
    Public Sub AutoSize(ByVal piCol1 As Integer, ByVal piCol2 As Integer)
        moGrid.AutoSize(piCol1, piCol2)
    End Sub

    Public Property EditText() As String
        Get
            Return moGrid.EditText
        End Get
        Set(ByVal value As String)
            moGrid.EditText = value
        End Set
    End Property

    Public ReadOnly Property IsSelected(ByVal piRow As Integer) As Boolean
        Get
            Return moGrid.IsSelected(piRow)
        End Get
    End Property

    Public ReadOnly Property SelectedRows() As Integer
        Get
            Return moGrid.SelectedRows
        End Get
    End Property

    ''' <summary>
    ''' The first row from piStartRow on whose named column equals psText, or -1.
    ''' </summary>
    Public Function FindRow(ByVal psText As String, ByVal piStartRow As Integer, ByVal psColName As String) As Integer
        Dim I As Integer
        For I = piStartRow To LastRow
            If Item(I, psColName) = psText Then Return I
        Next
        Return -1
    End Function

    ''' <summary>
    ''' Appends a row; psText holds the cells separated by tabs.
    ''' </summary>
    Public Sub AddRow(Optional ByVal psText As String = "")
        moGrid.AddItem(psText)
    End Sub

    ''' <summary>
    ''' Replaces the data rows with the records, each field going to the column of the same name.
    ''' </summary>
    Public Sub LoadRecordSet(ByVal rs As FitsRS)
        moGrid.Rows = 1
        Do While Not rs.EOF
            AddRow()
            LoadRowByRecordSet(rs, LastRow)
            rs.MoveNext()
        Loop
    End Sub

    ''' <summary>
    ''' Fills row piRow from the current record by column name; fields without a column are skipped.
    ''' </summary>
    Public Sub LoadRowByRecordSet(ByVal rs As FitsRS, ByVal piRow As Integer)
        Dim I, vCol As Integer
        For I = 0 To rs.FieldCount - 1
            vCol = Item(rs.FieldName(I))
            If vCol >= 0 Then moGrid(piRow, vCol) = rs(I)
        Next
    End Sub
End Class
