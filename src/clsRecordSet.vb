''' <summary>
''' Classifies column values as text, numeric or date-time and declares the contract for a record
''' set that can move both forward and backward. Callers position a current record with the Move
''' methods and EOF, then read its fields by column index or by name. Records can also be turned
''' into separator-joined text lines or written to a file.
''' </summary>
Public Enum FitsDataType
    Text = 0
    Numeric
    DateTime
    Unknown
End Enum

Public Interface IRecordSetBase
    Function WriteToFile(ByVal psFileName As String, Optional ByVal psTableName As String = "", Optional ByVal pbAppend As Boolean = False, Optional ByVal pbQuot As Boolean = True, Optional ByVal psSeparator As String = ",") As Boolean
    ''' <summary>
    ''' This overload also takes the text encoding used for the written file.
    ''' </summary>
    Function WriteToFile(ByVal psFileName As String, pEncoding As System.Text.Encoding, Optional ByVal psTableName As String = "", Optional ByVal pbAppend As Boolean = False, Optional ByVal pbQuot As Boolean = True, Optional ByVal psSeparator As String = ",") As Boolean
    ReadOnly Property Item(ByVal Index As Integer) As String
    ReadOnly Property Item(ByVal FieldName As String) As String
    ReadOnly Property EOF As Boolean
    Function MoveNext() As Boolean
    Function MovePrevious() As Boolean
    Function MoveLast() As Boolean
    Function MoveFirst() As Boolean
    ReadOnly Property FieldCount As Integer
    ReadOnly Property DataType(ByVal Index As Integer) As FitsDataType
    ReadOnly Property IndexOf(ByVal psFieldName As String) As Integer ' trả về thứ tự của một Field theo tên.
    ReadOnly Property IsNull() As Boolean
    Function WriteToLine(Optional ByVal pbQuot As Boolean = True, Optional ByVal psSeparator As String = ",") As String  ' ra một record định dạng csv.
    Function WriteToCSV(ByVal psFileName As String, Optional ByVal psTableName As String = "", Optional ByVal pbAppend As Boolean = False) As Boolean

End Interface
