Imports System.Data.SqlClient

Namespace DataAccessLayer

    ''' <summary>
    ''' One command against the database: Query names a stored procedure, or holds SQL text when it
    ''' contains a space. Parameters gather until cleared. A transaction begun here is owned and
    ''' committed here; one handed in to CreateConnection belongs to its caller, who commits it.
    ''' </summary>
    Public Class SqlDataAccessLayer
        Implements IDisposable

        ''' <summary>
        ''' The connection is owned here unless it came from a transaction handed in to
        ''' CreateConnection; _ownsConnection records which.
        ''' </summary>
        Private _connection As SqlConnection
        Private _command As SqlCommand
        ''' <summary>
        ''' This holds either the caller's transaction or the one BeginTransaction started. The
        ''' command is enlisted in it, so every Execute call runs inside it.
        ''' </summary>
        Private _transaction As SqlTransaction
        ''' <summary>
        ''' This is False only when a transaction was handed in. In that case CommitTransaction does
        ''' nothing and Dispose leaves the connection open for its owner.
        ''' </summary>
        Private _ownsConnection As Boolean = True

        Public Sub CreateConnection(ByVal connectionString As String)
            CreateConnection(connectionString, Nothing)
        End Sub

        ''' <summary>
        ''' This must run before Query, Parameters, AddParameter or any Execute call, because they
        ''' all use _command. When a transaction is given, connectionString is ignored and the
        ''' command uses that transaction's connection.
        ''' </summary>
        Public Sub CreateConnection(ByVal connectionString As String, ByVal existingTransaction As SqlTransaction)
            If existingTransaction IsNot Nothing Then
                _transaction = existingTransaction
                _connection = existingTransaction.Connection
                _ownsConnection = False
            Else
                _connection = New SqlConnection(connectionString)
            End If
            _command = _connection.CreateCommand()
            _command.Transaction = _transaction
        End Sub

        Public Property Query As String
            Get
                Return _command.CommandText
            End Get
            Set(ByVal value As String)
                _command.CommandText = value
                ' Any space left after trimming makes the value SQL text. For example, "GetOrders"
                ' or "  GetOrders " runs as a stored procedure, while "SELECT * FROM T" runs as
                ' text. A null value throws at Trim after CommandText has already been set.
                _command.CommandType = If(value.Trim().Contains(" "), CommandType.Text, CommandType.StoredProcedure)
            End Set
        End Property

        Public ReadOnly Property Parameters As SqlParameterCollection
            Get
                Return _command.Parameters
            End Get
        End Property

        Public ReadOnly Property Transaction As SqlTransaction
            Get
                Return _transaction
            End Get
        End Property

        Public Sub AddParameter(ByVal parameterName As String, ByVal value As Object)
            ' An enum is sent as its Int32 value. Nothing becomes DBNull.Value, so the parameter
            ' goes to the server as SQL NULL rather than being left out.
            If TypeOf value Is [Enum] Then value = Convert.ToInt32(value)
            _command.Parameters.AddWithValue(parameterName, If(value, DBNull.Value))
        End Sub

        Private Sub Open()
            ' The connection opens lazily on the first execute and then stays open between calls.
            ' Only CommitTransaction closes it, and only when it is owned here.
            If _connection.State <> ConnectionState.Open Then _connection.Open()
        End Sub

        Public Function ExecuteDataTable() As DataTable
            Dim table As New DataTable
            Open()
            Using adapter As New SqlDataAdapter(_command)
                adapter.Fill(table)
            End Using
            Return table
        End Function

        Public Function ExecuteReader() As SqlDataReader
            Open()
            ' The reader holds the open connection. The caller must read and close it before
            ' running another command on this connection.
            Return _command.ExecuteReader()
        End Function

        Public Function ExecuteScalar() As Object
            Open()
            Return _command.ExecuteScalar()
        End Function

        Public Function ExecuteScalarInt() As Integer
            ' Convert.ToInt32 turns Nothing, which means no rows, into 0. A DBNull result throws
            ' InvalidCastException.
            Return Convert.ToInt32(ExecuteScalar())
        End Function

        Public Function ExecuteNonQuery() As Integer
            Open()
            Return _command.ExecuteNonQuery()
        End Function

        Public Sub BeginTransaction()
            ' A second call does nothing. It also does nothing when a transaction was handed in,
            ' so the caller's transaction is reused.
            If _transaction IsNot Nothing Then Return
            Open()
            _transaction = _connection.BeginTransaction()
            _command.Transaction = _transaction
        End Sub

        Public Sub CommitTransaction()
            ' A borrowed transaction is neither committed nor closed here, because its caller
            ' commits it.
            If Not _ownsConnection Then Return
            _transaction.Commit()
            _connection.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If _command IsNot Nothing Then _command.Dispose()
            ' The command is always disposed. The connection is disposed only when this object
            ' opened it.
            If _ownsConnection AndAlso _connection IsNot Nothing Then _connection.Dispose()
        End Sub

    End Class

End Namespace
