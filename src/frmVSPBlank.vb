' The print preview: the caller fills vsp between StartDoc and EndDoc and then shows the form.
' AddFGLine also keeps each printed line, split at '#', as a row of fgLines.
Public Class frmVSPBlank

    ' Printed at the top of every page and shown as the window title.
    Public fvHeader As String = ""

    ' Clears the kept lines and gives the grid vCols columns; vDocName names the document.
    Public Sub ResetPage(ByVal vCols As Integer, Optional ByVal vDocName As String = "")
        fgLines.Cols = vCols
        fgLines.Rows = 1
        vsp.DocName = vDocName
    End Sub

    ' vText is "a#b#c;" (or plain text); the trailing ';' is dropped and each '#' starts a new cell.
    Public Sub AddFGLine(ByVal vText As String)
        If vText.EndsWith(";") Then vText = vText.Substring(0, vText.Length - 1)
        fgLines.AddItem(Replace(vText, "#", vbTab))
    End Sub

    Protected Overridable Function PageHeader() As String
        Return fvHeader
    End Function

    Private Sub frmVSPBlank_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Text = fvHeader
        vsp.Header = PageHeader()
    End Sub

End Class
