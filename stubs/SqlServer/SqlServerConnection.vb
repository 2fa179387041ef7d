' Part of the SQL Server stand-in (see SqlServerFactory.vb): a connection to the SQLite file that the
' connection string names ("Data Source=...", |DataDirectory| allowed).
Imports System.Data
Imports System.Data.Common
Imports Mono.Data.Sqlite

Public NotInheritable Class SqlServerConnection
    Inherits DbConnection

    Friend ReadOnly Interna As New SqliteConnection

    Shared Sub New()
        Funcoes.Registrar()
    End Sub

    Public Overrides Property ConnectionString As String
        Get
            Return Interna.ConnectionString
        End Get
        Set(value As String)
            Interna.ConnectionString = value
        End Set
    End Property

    Public Overrides ReadOnly Property Database As String
        Get
            Return Interna.Database
        End Get
    End Property

    Public Overrides ReadOnly Property DataSource As String
        Get
            Return Interna.DataSource
        End Get
    End Property

    Public Overrides ReadOnly Property ServerVersion As String
        Get
            Return Interna.ServerVersion
        End Get
    End Property

    Public Overrides ReadOnly Property State As ConnectionState
        Get
            Return Interna.State
        End Get
    End Property

    Public Overrides Sub ChangeDatabase(databaseName As String)
        Interna.ChangeDatabase(databaseName)
    End Sub

    Public Overrides Sub Open()
        Interna.Open()
        Using pragma As New SqliteCommand("PRAGMA busy_timeout = 10000", Interna)
            pragma.ExecuteNonQuery()
        End Using
    End Sub

    Public Overrides Sub Close()
        Interna.Close()
    End Sub

    Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
        ' The isolation level is ignored in this stub, unlike SqlConnection, which starts the
        ' transaction at the level asked for.
        Return Interna.BeginTransaction()
    End Function

    Protected Overrides Function CreateDbCommand() As DbCommand
        Return New SqlServerCommand With {.Connection = Me}
    End Function

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then Interna.Dispose()
        MyBase.Dispose(disposing)
    End Sub

End Class
