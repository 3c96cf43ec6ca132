' Stand-in for System.Data.OracleClient (the Oracle database can't be had here): the connection,
' transaction, command and reader the program calls, handing the work on to a local PostgreSQL
' through Npgsql. The SQL is turned into PostgreSQL's form by OracleSql before it is sent.
Imports Npgsql

Namespace System.Data.OracleClient

    Public Class OracleConnection
        Friend ReadOnly mcnn As NpgsqlConnection

        Public Sub New()
            mcnn = New NpgsqlConnection()
        End Sub

        Public Sub New(ByVal connectionString As String)
            mcnn = New NpgsqlConnection(connectionString)
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return mcnn.State
            End Get
        End Property

        Public Sub Open()
            mcnn.Open()
        End Sub

        Public Sub Close()
            mcnn.Close()
        End Sub

        Public Function BeginTransaction() As OracleTransaction
            Return New OracleTransaction(mcnn.BeginTransaction())
        End Function
    End Class

    Public Class OracleTransaction
        Private ReadOnly mtrn As NpgsqlTransaction

        Friend Sub New(ByVal trn As NpgsqlTransaction)
            mtrn = trn
        End Sub

        Public Sub Commit()
            mtrn.Commit()
        End Sub

        Public Sub Rollback()
            mtrn.Rollback()
        End Sub
    End Class

    ''' <summary>
    ''' PostgreSQL keeps one transaction a session, so a statement on a connection with an open
    ''' transaction runs inside it; Transaction is kept only for the callers.
    ''' </summary>
    Public Class OracleCommand
        Public Property CommandText As String
        ''' <summary>
        ''' Build never reads CommandType, so a command set to StoredProcedure still goes out as SQL
        ''' text, unlike System.Data.OracleClient, which calls the named procedure.
        ''' </summary>
        Public Property CommandType As CommandType = CommandType.Text
        Public Property Connection As OracleConnection
        ''' <summary>
        ''' Never checked in this stub: the library throws when a command runs on a connection with
        ''' a pending transaction and this property is not set to it, but here the statement runs
        ''' regardless.
        ''' </summary>
        Public Property Transaction As OracleTransaction
        Public ReadOnly Property Parameters As New OracleParameterCollection

        Public Function ExecuteNonQuery() As Integer
            Using cmd As NpgsqlCommand = Build()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>
        ''' Reads every row into a DataTable before returning, so the whole result sits in memory
        ''' and the database reader is already closed, unlike the library's reader, which fetches
        ''' rows as Read asks for them.
        ''' </summary>
        Public Function ExecuteReader() As OracleDataReader
            Dim table As New DataTable
            Using cmd As NpgsqlCommand = Build()
                Using reader As NpgsqlDataReader = cmd.ExecuteReader()
                    table.Load(reader)
                End Using
            End Using
            Return New OracleDataReader(table)
        End Function

        Private Function Build() As NpgsqlCommand
            Dim cmd As New NpgsqlCommand(OracleSql.ToPostgres(CommandText), Connection.mcnn)
            For Each pair As KeyValuePair(Of String, Object) In Parameters.mlst
                cmd.Parameters.AddWithValue(pair.Key, pair.Value)
            Next
            Return cmd
        End Function
    End Class

    ''' <summary>Named values for :NAME markers in the SQL.</summary>
    Public Class OracleParameterCollection
        Friend ReadOnly mlst As New List(Of KeyValuePair(Of String, Object))

        ''' <summary>
        ''' A Sub, so callers get no parameter back, unlike the library's AddWithValue, which
        ''' returns the OracleParameter it adds.
        ''' </summary>
        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            mlst.Add(New KeyValuePair(Of String, Object)(parameterName.TrimStart(":"c), value))
        End Sub
    End Class

    ''' <summary>
    ''' The rows of a query, read in full before the PostgreSQL reader is closed, and read back
    ''' through a DataTableReader (which is NotInheritable, so this one hands each call on to it).
    ''' </summary>
    Public Class OracleDataReader
        Inherits Common.DbDataReader
        Private ReadOnly mrdr As DataTableReader

        Friend Sub New(ByVal table As DataTable)
            mrdr = table.CreateDataReader()
        End Sub

        Public Overrides Sub Close()
            mrdr.Close()
        End Sub
        Public Overrides Function GetSchemaTable() As DataTable
            Return mrdr.GetSchemaTable()
        End Function
        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return mrdr.Depth
            End Get
        End Property
        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return mrdr.FieldCount
            End Get
        End Property
        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return mrdr.HasRows
            End Get
        End Property
        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return mrdr.IsClosed
            End Get
        End Property
        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return mrdr.RecordsAffected
            End Get
        End Property
        Default Public Overloads Overrides ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return mrdr(ordinal)
            End Get
        End Property
        Default Public Overloads Overrides ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return mrdr(name)
            End Get
        End Property
        Public Overrides Function GetBoolean(ByVal ordinal As Integer) As Boolean
            Return mrdr.GetBoolean(ordinal)
        End Function
        Public Overrides Function GetByte(ByVal ordinal As Integer) As Byte
            Return mrdr.GetByte(ordinal)
        End Function
        Public Overrides Function GetBytes(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Byte, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return mrdr.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function
        Public Overrides Function GetChar(ByVal ordinal As Integer) As Char
            Return mrdr.GetChar(ordinal)
        End Function
        Public Overrides Function GetChars(ByVal ordinal As Integer, ByVal dataOffset As Long, ByVal buffer() As Char, ByVal bufferOffset As Integer, ByVal length As Integer) As Long
            Return mrdr.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
        End Function
        Public Overrides Function GetDataTypeName(ByVal ordinal As Integer) As String
            Return mrdr.GetDataTypeName(ordinal)
        End Function
        Public Overrides Function GetDateTime(ByVal ordinal As Integer) As Date
            Return mrdr.GetDateTime(ordinal)
        End Function
        Public Overrides Function GetDecimal(ByVal ordinal As Integer) As Decimal
            Return mrdr.GetDecimal(ordinal)
        End Function
        Public Overrides Function GetDouble(ByVal ordinal As Integer) As Double
            Return mrdr.GetDouble(ordinal)
        End Function
        Public Overrides Function GetEnumerator() As IEnumerator
            Return mrdr.GetEnumerator()
        End Function
        Public Overrides Function GetFieldType(ByVal ordinal As Integer) As Type
            Return mrdr.GetFieldType(ordinal)
        End Function
        Public Overrides Function GetFloat(ByVal ordinal As Integer) As Single
            Return mrdr.GetFloat(ordinal)
        End Function
        Public Overrides Function GetGuid(ByVal ordinal As Integer) As Guid
            Return mrdr.GetGuid(ordinal)
        End Function
        Public Overrides Function GetInt16(ByVal ordinal As Integer) As Short
            Return mrdr.GetInt16(ordinal)
        End Function
        Public Overrides Function GetInt32(ByVal ordinal As Integer) As Integer
            Return mrdr.GetInt32(ordinal)
        End Function
        Public Overrides Function GetInt64(ByVal ordinal As Integer) As Long
            Return mrdr.GetInt64(ordinal)
        End Function
        Public Overrides Function GetName(ByVal ordinal As Integer) As String
            Return mrdr.GetName(ordinal)
        End Function
        Public Overrides Function GetOrdinal(ByVal name As String) As Integer
            Return mrdr.GetOrdinal(name)
        End Function
        Public Overrides Function GetString(ByVal ordinal As Integer) As String
            Return mrdr.GetString(ordinal)
        End Function
        Public Overrides Function GetValue(ByVal ordinal As Integer) As Object
            Return mrdr.GetValue(ordinal)
        End Function
        Public Overrides Function GetValues(ByVal values() As Object) As Integer
            Return mrdr.GetValues(values)
        End Function
        Public Overrides Function IsDBNull(ByVal ordinal As Integer) As Boolean
            Return mrdr.IsDBNull(ordinal)
        End Function
        Public Overrides Function NextResult() As Boolean
            Return mrdr.NextResult()
        End Function
        Public Overrides Function Read() As Boolean
            Return mrdr.Read()
        End Function
    End Class

End Namespace
