''' <summary>
''' Grid helpers shared by the forms: column captions and filling rows from a query, field i going
''' into column i.
''' </summary>
Public Module GridFunc

    ''' <summary>
    ''' One caption per "|" part; a leading ^, &gt; or &lt; centres, right- or left-aligns the
    ''' column. Only the caption row is kept.
    ''' </summary>
    Public Sub FGSetHeader(ByVal poGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal psHeader As String)
        Dim vCaps() As String = Split(psHeader, "|")
        Dim I As Integer
        poGrid.Cols = vCaps.Length
        poGrid.Rows = 1
        For I = 0 To UBound(vCaps)
            Select Case Left(vCaps(I), 1)
                Case "^"
                    poGrid.ColAlignment(I) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignCenterCenter
                Case ">"
                    poGrid.ColAlignment(I) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignRightCenter
                Case "<"
                    poGrid.ColAlignment(I) = C1.Win.C1FlexGrid.Classic.AlignmentSettings.flexAlignLeftCenter
                Case Else
                    poGrid(0, I) = vCaps(I)
                    Continue For
            End Select
            poGrid(0, I) = Mid(vCaps(I), 2)
        Next
    End Sub

    ''' <summary>
    ''' Replaces the data rows with the query's records.
    ''' </summary>
    Public Sub FGLoad(ByVal poGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal psSQL As String)
        Dim rs As FitsRS = goFC.Execute(psSQL)
        poGrid.Rows = 1
        Do While Not rs.EOF
            poGrid.Rows = poGrid.Rows + 1
            FillRow(poGrid, rs, poGrid.Rows - 1, 0)
            rs.MoveNext()
        Loop
    End Sub

    ''' <summary>
    ''' Fills the current row from the query's first record, starting at column piStartCol. No
    ''' record leaves the row as it is.
    ''' </summary>
    Public Sub FGLoadRow(ByVal poGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal psSQL As String, Optional ByVal piStartCol As Integer = 0)
        Dim rs As FitsRS = goFC.Execute(psSQL)
        If Not rs.EOF Then FillRow(poGrid, rs, poGrid.Row, piStartCol)
    End Sub

    Private Sub FillRow(ByVal poGrid As C1.Win.C1FlexGrid.Classic.C1FlexGridClassic, ByVal rs As FitsRS, ByVal piRow As Integer, ByVal piStartCol As Integer)
        Dim I As Integer
        For I = 0 To rs.FieldCount - 1
            poGrid(piRow, piStartCol + I) = rs(I)
        Next
    End Sub
End Module
