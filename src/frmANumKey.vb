''' <summary>
''' Text entry under a prompt. Cancel or closing the window returns False and leaves the text as it
''' was.
''' </summary>
Public Class frmANumKey

    ''' <summary>
    ''' psText comes in as the starting text and goes back as the text entered; psTitle, when
    ''' given, titles the window.
    ''' </summary>
    Public Function ShowInput2(ByRef psText As String, ByVal psPrompt As String, Optional ByVal psTitle As String = "") As Boolean
        lblPrompt.Text = psPrompt
        Me.Text = psTitle
        txtInput.Text = psText
        txtInput.SelectAll()
        Me.ActiveControl = txtInput
        Me.DialogResult = Windows.Forms.DialogResult.None
        If Me.ShowDialog() <> Windows.Forms.DialogResult.OK Then Return False
        psText = txtInput.Text
        Return True
    End Function
End Class
