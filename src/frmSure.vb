''' <summary>
''' A yes/no question. Closing the window answers No.
''' </summary>
Public Class frmSure

    ''' <summary>
    ''' True when Yes is pressed. pvFlag is accepted as callers pass it (True, False or "N") and
    ''' changes nothing.
    ''' </summary>
    Public Function ShowMsg(ByVal psMsg As String, Optional ByVal pvTitle As Object = "", Optional ByVal pvFlag As Object = True) As Boolean
        lblMsg.Text = psMsg
        Me.Text = pvTitle & ""
        Me.DialogResult = Windows.Forms.DialogResult.None
        Return Me.ShowDialog() = Windows.Forms.DialogResult.Yes
    End Function
End Class
