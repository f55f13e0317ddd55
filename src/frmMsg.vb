''' <summary>
''' A message with an OK button. A number given in place of the title closes the window by itself
''' after that many seconds.
''' </summary>
Public Class frmMsg

    ''' <summary>
    ''' pvFlag is accepted as callers pass it (True, False or "N") and changes nothing.
    ''' </summary>
    Public Sub ShowMsg(ByVal psMsg As String, Optional ByVal pvTitle As Object = "", Optional ByVal pvFlag As Object = False)
        lblMsg.Text = psMsg
        Me.Text = ""
        If IsNumeric(pvTitle) Then
            tmrClose.Interval = pvTitle * 1000
            tmrClose.Enabled = True
        Else
            Me.Text = pvTitle & ""
        End If
        Me.ShowDialog()
        tmrClose.Enabled = False
    End Sub

    Private Sub tmrClose_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tmrClose.Tick
        tmrClose.Enabled = False
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
