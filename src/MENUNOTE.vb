''' <summary>
''' One row of MENUNOTE (a flavour note of a category, or an automatic note of an item).
''' </summary>
Public Class MENUNOTE
    Public RNo As Object
    Public TypeNo As Object
    Public ListNo As Object
    Public ItemNote As String
    Public Remark As String

    ''' <summary>
    ''' Inserts the row and sets RNo to its new key. Returns False, logged, when the insert fails.
    ''' </summary>
    Public Function AddNew(ByVal poConn As FitsConnection) As Boolean
        Try
            Dim loRS As FitsRS = poConn.ExecuteParams("INSERT INTO MENUNOTE (TypeNo, ListNo, ItemNote, Remark) VALUES (@p0, @p1, @p2, @p3) RETURNING RNo", 0,
                                                      CInt(ValFS(TypeNo)), CInt(ValFS(ListNo)), ItemNote & "", Remark & "")
            RNo = loRS(0)
            Return True
        Catch
            ErrorSave("MENUNOTE.AddNew", ItemNote)
            Return False
        End Try
    End Function
End Class
