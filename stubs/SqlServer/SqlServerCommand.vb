' Part of the SQL Server stand-in (see SqlServerFactory.vb): a command whose T-SQL text is rewritten
' for SQLite (TSql.Reescrever) when it runs. DateTime parameters are stored as 'yyyy-MM-dd HH:mm:ss'.
Imports System.Data
Imports System.Data.Common
Imports Mono.Data.Sqlite

Public NotInheritable Class SqlServerCommand
    Inherits DbCommand

    Private ReadOnly interna As New SqliteCommand
    Private conexao As SqlServerConnection

    Public Overrides Property CommandText As String
    ''' <summary>
    ''' CommandTimeout and CommandType are stored but never passed to the SQLite command, so neither
    ''' a time limit nor StoredProcedure takes effect here, unlike SqlCommand.
    ''' </summary>
    Public Overrides Property CommandTimeout As Integer = 30
    Public Overrides Property CommandType As CommandType = CommandType.Text
    Public Overrides Property DesignTimeVisible As Boolean
    Public Overrides Property UpdatedRowSource As UpdateRowSource

    Protected Overrides Property DbConnection As DbConnection
        Get
            Return conexao
        End Get
        Set(value As DbConnection)
            conexao = DirectCast(value, SqlServerConnection)
            interna.Connection = If(conexao Is Nothing, Nothing, conexao.Interna)
        End Set
    End Property

    Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
        Get
            Return interna.Parameters
        End Get
    End Property

    Protected Overrides Property DbTransaction As DbTransaction
        Get
            Return interna.Transaction
        End Get
        Set(value As DbTransaction)
            interna.Transaction = DirectCast(value, SqliteTransaction)
        End Set
    End Property

    Public Overrides Sub Cancel()
        interna.Cancel()
    End Sub

    ''' <summary>
    ''' Does nothing in this stub, unlike SqlCommand, which prepares the statement on the server.
    ''' </summary>
    Public Overrides Sub Prepare()
    End Sub

    Protected Overrides Function CreateDbParameter() As DbParameter
        Return New SqliteParameter
    End Function

    Private Sub Preparar()
        interna.CommandText = TSql.Reescrever(CommandText)
        For Each p As SqliteParameter In interna.Parameters
            If TypeOf p.Value Is DateTime Then
                p.Value = CDate(p.Value).ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
                p.DbType = DbType.String
            End If
        Next
    End Sub

    Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
        Preparar()
        Return interna.ExecuteReader(behavior)
    End Function

    Public Overrides Function ExecuteNonQuery() As Integer
        Preparar()
        Return interna.ExecuteNonQuery()
    End Function

    Public Overrides Function ExecuteScalar() As Object
        Preparar()
        Return interna.ExecuteScalar()
    End Function

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then interna.Dispose()
        MyBase.Dispose(disposing)
    End Sub

End Class
