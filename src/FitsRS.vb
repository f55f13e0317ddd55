''' <summary>
''' The rows of one query, read at once, with a cursor over them. Fields are read as text: NULL
''' gives "", numbers use "." as the decimal point and dates follow gCalendar plus the time.
''' </summary>
Public Class FitsRS
    Implements IRecordSetBase

    Private mNames As New List(Of String)
    Private mTypes As New List(Of Type)
    Private mRows As New List(Of Object())
    Private mPos As Integer

    ''' <summary>
    ''' An empty set, as a statement that returns no rows gives.
    ''' </summary>
    Public Sub New()
    End Sub

    Public Sub New(ByVal poReader As System.Data.Common.DbDataReader)
        For i As Integer = 0 To poReader.FieldCount - 1
            mNames.Add(poReader.GetName(i))
            mTypes.Add(poReader.GetFieldType(i))
        Next
        Do While poReader.Read()
            Dim loRow(poReader.FieldCount - 1) As Object
            poReader.GetValues(loRow)
            mRows.Add(loRow)
        Loop
    End Sub

    ''' <summary>
    ''' The field of the current record; "" when the cursor is past the end.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal Index As Integer) As String Implements IRecordSetBase.Item
        Get
            If EOF Then Return ""
            Dim loValue As Object = mRows(mPos)(Index)
            If loValue Is Nothing OrElse IsDBNull(loValue) Then Return ""
            If TypeOf loValue Is Date Then Return CDate(loValue).ToString(gCalendar & " HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
            Return Convert.ToString(loValue, Globalization.CultureInfo.InvariantCulture)
        End Get
    End Property

    ''' <summary>
    ''' The field of the current record by name, in any letter case. An unknown name raises.
    ''' </summary>
    Default Public ReadOnly Property Item(ByVal FieldName As String) As String Implements IRecordSetBase.Item
        Get
            Dim liIndex As Integer = IndexOf(FieldName)
            If liIndex < 0 Then Throw New IndexOutOfRangeException("FitsRS: no field " & FieldName)
            Return Item(liIndex)
        End Get
    End Property

    Public ReadOnly Property FieldName(ByVal Index As Integer) As String
        Get
            Return mNames(Index)
        End Get
    End Property

    Public ReadOnly Property IndexOf(ByVal psFieldName As String) As Integer Implements IRecordSetBase.IndexOf
        Get
            Return mNames.FindIndex(Function(s) String.Equals(s, psFieldName, StringComparison.OrdinalIgnoreCase))
        End Get
    End Property

    Public ReadOnly Property FieldCount As Integer Implements IRecordSetBase.FieldCount
        Get
            Return mNames.Count
        End Get
    End Property

    Public ReadOnly Property DataType(ByVal Index As Integer) As FitsDataType Implements IRecordSetBase.DataType
        Get
            Select Case Type.GetTypeCode(mTypes(Index))
                Case TypeCode.String, TypeCode.Char
                    Return FitsDataType.Text
                Case TypeCode.SByte To TypeCode.Decimal
                    Return FitsDataType.Numeric
                Case TypeCode.DateTime
                    Return FitsDataType.DateTime
                Case Else
                    Return FitsDataType.Unknown
            End Select
        End Get
    End Property

    ''' <summary>
    ''' True when the set holds no record.
    ''' </summary>
    Public ReadOnly Property IsNull As Boolean Implements IRecordSetBase.IsNull
        Get
            Return mRows.Count = 0
        End Get
    End Property

    Public ReadOnly Property EOF As Boolean Implements IRecordSetBase.EOF
        Get
            Return mPos < 0 OrElse mPos >= mRows.Count
        End Get
    End Property

    ' Each move returns True when the cursor lands on a record.
    Public Function MoveNext() As Boolean Implements IRecordSetBase.MoveNext
        If mPos < mRows.Count Then mPos += 1
        Return Not EOF
    End Function

    Public Function MovePrevious() As Boolean Implements IRecordSetBase.MovePrevious
        If mPos >= 0 Then mPos -= 1
        Return Not EOF
    End Function

    Public Function MoveFirst() As Boolean Implements IRecordSetBase.MoveFirst
        mPos = 0
        Return Not EOF
    End Function

    Public Function MoveLast() As Boolean Implements IRecordSetBase.MoveLast
        mPos = mRows.Count - 1
        Return Not EOF
    End Function

    Public Sub Close()
        mRows.Clear()
        mPos = 0
    End Sub

    ''' <summary>
    ''' The current record as one line. With pbQuot, text and dates are put in double quotes
    ''' (inner quotes doubled) and numbers are left bare; NULL is an empty field. This is the form
    ''' ProcTCfile reads back.
    ''' </summary>
    Public Function WriteToLine(Optional ByVal pbQuot As Boolean = True, Optional ByVal psSeparator As String = ",") As String Implements IRecordSetBase.WriteToLine
        Dim lsFields(FieldCount - 1) As String
        For i As Integer = 0 To FieldCount - 1
            Dim loValue As Object = mRows(mPos)(i)
            If loValue Is Nothing OrElse IsDBNull(loValue) Then
                lsFields(i) = ""
            Else
                lsFields(i) = Item(i)
                If TypeOf loValue Is Date Then lsFields(i) = CDate(loValue).ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
                If pbQuot AndAlso DataType(i) <> FitsDataType.Numeric Then lsFields(i) = """" & Replace(lsFields(i), """", """""") & """"
            End If
        Next
        Return Join(lsFields, psSeparator)
    End Function

    Public Function WriteToFile(ByVal psFileName As String, Optional ByVal psTableName As String = "", Optional ByVal pbAppend As Boolean = False, Optional ByVal pbQuot As Boolean = True, Optional ByVal psSeparator As String = ",") As Boolean Implements IRecordSetBase.WriteToFile
        Return WriteToFile(psFileName, System.Text.Encoding.Default, psTableName, pbAppend, pbQuot, psSeparator)
    End Function

    ''' <summary>
    ''' Writes "TABLECSV,&lt;table&gt;", the field names and every record, one per line, and
    ''' leaves the cursor where it was. Returns False, logged, when the file cannot be written.
    ''' </summary>
    Public Function WriteToFile(ByVal psFileName As String, pEncoding As System.Text.Encoding, Optional ByVal psTableName As String = "", Optional ByVal pbAppend As Boolean = False, Optional ByVal pbQuot As Boolean = True, Optional ByVal psSeparator As String = ",") As Boolean Implements IRecordSetBase.WriteToFile
        Dim liPos As Integer = mPos
        Try
            Using loWriter As New IO.StreamWriter(psFileName, pbAppend, pEncoding)
                loWriter.NewLine = vbCrLf
                loWriter.WriteLine("TABLECSV," & psTableName)
                loWriter.WriteLine(Join(mNames.ToArray(), psSeparator))
                For mPos = 0 To mRows.Count - 1
                    loWriter.WriteLine(WriteToLine(pbQuot, psSeparator))
                Next
            End Using
            Return True
        Catch
            ErrorSave("FitsRS.WriteToFile", psFileName)
            Return False
        Finally
            mPos = liPos
        End Try
    End Function

    Public Function WriteToCSV(ByVal psFileName As String, Optional ByVal psTableName As String = "", Optional ByVal pbAppend As Boolean = False) As Boolean Implements IRecordSetBase.WriteToCSV
        Return WriteToFile(psFileName, psTableName, pbAppend)
    End Function
End Class
