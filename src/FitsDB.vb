''' <summary>
''' The program's one database connection. bmMain opens it on the configured PostgreSQL database.
''' </summary>
Module FitsDB
    Public goFC As New FitsConnection
End Module

''' <summary>
''' A PostgreSQL connection that hands every result back as a FitsRS. Errors are not caught here:
''' they reach the caller's On Error handler, which reports them through ErrorProc.
''' </summary>
Public Class FitsConnection
    Implements IConnection

    Private moConn As Npgsql.NpgsqlConnection

    ''' <summary>
    ''' The statement Execute runs when it is called without one.
    ''' </summary>
    Public Property SQL As String = ""

    Public Sub Open(ByVal psConnectionString As String)
        moConn = New Npgsql.NpgsqlConnection(psConnectionString)
        moConn.Open()
    End Sub

    ''' <summary>
    ''' Runs any statement. A query gives its rows; any other statement gives an empty FitsRS and
    ''' sets piRecAffected to the number of rows it changed.
    ''' </summary>
    Public Function Execute(Optional ByVal psSQL As String = "", Optional ByRef piRecAffected As Integer = 0) As FitsRS
        If psSQL = "" Then psSQL = SQL
        Return ExecuteParams(psSQL, piRecAffected)
    End Function

    Private Function IConnection_Execute(Optional ByVal psSQL As String = "", Optional ByRef piRecAffected As Integer = 0) As IRecordSetBase Implements IConnection.Execute
        Return Execute(psSQL, piRecAffected)
    End Function

    ''' <summary>
    ''' Runs a statement whose values are the parameters @p0, @p1, ... in the order given.
    ''' </summary>
    Friend Function ExecuteParams(ByVal psSQL As String, ByRef piRecAffected As Integer, ByVal ParamArray poValues() As Object) As FitsRS
        Using loCmd As New Npgsql.NpgsqlCommand(psSQL, moConn)
            For i As Integer = 0 To UBound(poValues)
                loCmd.Parameters.AddWithValue("p" & i, If(poValues(i), DBNull.Value))
            Next
            Using loReader As Npgsql.NpgsqlDataReader = loCmd.ExecuteReader()
                Dim loRS As New FitsRS(loReader)
                loReader.Close()
                piRecAffected = loReader.RecordsAffected
                Return loRS
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Reads ParamValue of the xxParam row named psName; returns False when there is no such row.
    ''' </summary>
    Public Function GetParamValue(ByVal psName As String, ByRef psValue As String) As Boolean
        Dim loRS As FitsRS = ExecuteParams("SELECT ParamValue FROM xxParam WHERE ParamName = @p0", 0, psName)
        If loRS.EOF Then Return False
        psValue = loRS(0)
        Return True
    End Function

    ''' <summary>
    ''' The SQL text for the current time.
    ''' </summary>
    Public Function GetDateString() As String
        Return "now()"
    End Function
End Class
