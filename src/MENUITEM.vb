''' <summary>
''' One row of MENUITEM. Numbers are kept as the callers give them (text from a file or a grid,
''' or a number) and are converted with ValFS when written.
''' </summary>
Public Class MENUITEM
    Public RNo As Object
    Public TypeNo As Object
    Public ItemNo As Object
    Public ItemName As String
    Public Price1 As Object
    Public Price2 As Object
    Public Price3 As Object
    Public KPtype As String
    Public OpenCode As String
    Public ItemType As String
    Public ItemCode As String
    Public Remark As String
    Public CtrlFlag As String
    Public AvailTime As String
    Public ImgFile As String

    ' The values in the order of the column list below, as parameters @p0 to @p13.
    Private Function Values() As Object()
        Return New Object() {CInt(ValFS(TypeNo)), CInt(ValFS(ItemNo)), ItemName & "", CDec(ValFS(Price1)), CDec(ValFS(Price2)), CDec(ValFS(Price3)),
                             KPtype & "", OpenCode & "", ItemType & "", ItemCode & "", Remark & "", CtrlFlag & "", AvailTime & "", ImgFile & ""}
    End Function

    ''' <summary>
    ''' Inserts the row and sets RNo to its new key. Returns False, logged, when the insert fails.
    ''' </summary>
    Public Function AddNew(ByVal poConn As FitsConnection) As Boolean
        Try
            Dim loRS As FitsRS = poConn.ExecuteParams("INSERT INTO MENUITEM (TypeNo, ItemNo, ItemName, Price1, Price2, Price3, KPType, OpenCode, ItemType, ItemCode, Remark, CtrlFlag, AvailTime, ImgFile)" &
                                                      " VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7, @p8, @p9, @p10, @p11, @p12, @p13) RETURNING RNo", 0, Values())
            RNo = loRS(0)
            Return True
        Catch
            ErrorSave("MENUITEM.AddNew", ItemName)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Rewrites every field of the row whose key is RNo and stamps UpdDate; an ImgFile left unset
    ''' (Nothing) keeps the stored one. Returns False, logged, when the update fails.
    ''' </summary>
    Public Function Update(ByVal poConn As FitsConnection) As Boolean
        Try
            Dim loValues As New List(Of Object)(Values())
            If ImgFile Is Nothing Then loValues(13) = Nothing
            loValues.Add(CInt(ValFS(RNo)))
            poConn.ExecuteParams("UPDATE MENUITEM SET TypeNo = @p0, ItemNo = @p1, ItemName = @p2, Price1 = @p3, Price2 = @p4, Price3 = @p5, KPType = @p6, OpenCode = @p7," &
                                 " ItemType = @p8, ItemCode = @p9, Remark = @p10, CtrlFlag = @p11, AvailTime = @p12, ImgFile = COALESCE(@p13, ImgFile), UpdDate = " & poConn.GetDateString &
                                 " WHERE RNo = @p14", 0, loValues.ToArray())
            Return True
        Catch
            ErrorSave("MENUITEM.Update", ItemName)
            Return False
        End Try
    End Function
End Class
