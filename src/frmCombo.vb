''' <summary>
''' Picks one code from fgCode, whose rows hold a code and its description. Each pick returns False
''' on cancel and leaves the code as it was.
''' </summary>
Public Class frmCombo

    Public Sub New()
        InitializeComponent()
        FGSetHeader(fgCode, "代碼|說明")
        fgCode.Editable = C1.Win.C1FlexGrid.Classic.EditableSettings.flexEDNone
    End Sub

    ''' <summary>
    ''' Picks from the rows already added to fgCode; psCode receives column 0 of the chosen row.
    ''' </summary>
    Public Function PickList(ByRef psCode As String) As Boolean
        ' Mono keeps the last answer when the window is closed, so it is cleared first.
        Me.DialogResult = Windows.Forms.DialogResult.None
        If Me.ShowDialog() <> Windows.Forms.DialogResult.OK Or fgCode.Row < 1 Then Return False
        psCode = fgCode(fgCode.Row, 0) & ""
        Return True
    End Function

    ''' <summary>
    ''' Lists the records' first two fields as code and description, then picks.
    ''' </summary>
    Public Function PickRST(ByVal rs As FitsRS, ByRef psCode As String) As Boolean
        fgCode.Rows = 1
        Do While Not rs.EOF
            fgCode.AddItem(rs(0) & vbTab & rs(1))
            rs.MoveNext()
        Loop
        Return PickList(psCode)
    End Function

    ''' <summary>
    ''' Picks from the query's records; psName receives the description. psTitle, when given, titles
    ''' the window; pvFlag is accepted as callers pass it and changes nothing.
    ''' </summary>
    Public Function PickItem(ByVal psSQL As String, ByRef psCode As String, Optional ByRef psName As String = "", Optional ByVal psTitle As String = "", Optional ByVal pvFlag As Object = "") As Boolean
        Me.Text = psTitle
        If PickRST(goFC.Execute(psSQL), psCode) = False Then Return False
        psName = fgCode(fgCode.Row, 1) & ""
        Return True
    End Function
End Class
