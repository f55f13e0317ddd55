' The report preview: frmVSPBlank with the program ID and the store name in the page header.
Public Class frmPrint
    Inherits frmVSPBlank

    Public fvProgID As String = ""

    Protected Overrides Function PageHeader() As String
        Return fvProgID & "   " & gCustName & "   " & fvHeader
    End Function

End Class
