''' <summary>
''' piRecAffected is ByRef, so Execute can hand back the affected-row count alongside the record
''' set.
''' </summary>
Public Interface IConnection
    ' có mỗi hàm Execute.
    Function Execute(Optional ByVal psSQL As String = "", Optional ByRef piRecAffected As Integer = 0) As IRecordSetBase
End Interface
