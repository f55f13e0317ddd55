''' <summary>
''' Number entry: the text entry form with a number prompt, taking digits only.
''' </summary>
Public Class frmNumKey
    Inherits frmANumKey

    Public Sub New()
        Me.Name = "frmNumKey"
    End Sub

    ''' <summary>
    ''' psResult receives the number typed, as text; False on cancel.
    ''' </summary>
    Public Function ShowInput(ByRef psResult As String) As Boolean
        Return ShowInput2(psResult, "請輸入數字")
    End Function

    Private Sub txtInput_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtInput.KeyPress
        If Not Char.IsDigit(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then e.Handled = True
    End Sub
End Class
