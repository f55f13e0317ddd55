''' <summary>
''' Shows the picture kept for an item code and lets the user replace it. The picture is a copy of
''' the chosen file, named after the code with the file's own extension, in the ItemImg folder
''' beside the program. MENUITEM is not touched: its ImgFile column holds the item colour.
''' </summary>
Public Class fmItemImg
    Private msItemCode As String

    Public Sub ShowForm(ByVal psItemName As String, ByVal psItemCode As String)
        msItemCode = psItemCode
        lblTitle.Text = psItemName & " (" & psItemCode & ")"
        picImg.Image = Nothing
        For Each vFile As String In ImgFiles()
            picImg.Image = LoadImg(vFile)
        Next
        Me.ShowDialog()
    End Sub

    ' The picture folder beside the program, made when missing.
    Private Function ImgDir() As String
        Return IO.Directory.CreateDirectory(IO.Path.Combine(App.Path, "ItemImg")).FullName
    End Function

    Private Function ImgFiles() As String()
        Return IO.Directory.GetFiles(ImgDir(), msItemCode & ".*")
    End Function

    ' Read through a copy in memory so the kept file stays free to be replaced.
    Private Function LoadImg(ByVal psFile As String) As Image
        Return Image.FromStream(New IO.MemoryStream(IO.File.ReadAllBytes(psFile)))
    End Function

    ''' <summary>
    ''' Keeps psFile as the item's picture, replacing the one kept before. A file that is not a
    ''' picture raises an error and changes nothing.
    ''' </summary>
    Friend Sub SetImage(ByVal psFile As String)
        Dim vImg As Image = LoadImg(psFile)
        For Each vFile As String In ImgFiles()
            IO.File.Delete(vFile)
        Next
        IO.File.Copy(psFile, IO.Path.Combine(ImgDir(), msItemCode & IO.Path.GetExtension(psFile)))
        picImg.Image = vImg
    End Sub

    Private Sub cmdSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelect.Click
        On Error GoTo ErrorHandler
        If dlgOpen.ShowDialog() = Windows.Forms.DialogResult.OK Then SetImage(dlgOpen.FileName)
ExitSub:
        Exit Sub
ErrorHandler:
        ErrorProc("cmdSelect_Click")
        Resume ExitSub
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub
End Class
