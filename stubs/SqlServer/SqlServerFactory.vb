' Stand-in for Microsoft SQL Server's ADO.NET provider: Web.config registers this factory under
' <system.data><DbProviderFactories> and names it as the connection string's providerName.
' It runs the T-SQL it is handed on SQLite (Mono.Data.Sqlite), rewriting what SQLite lacks (TSql.vb)
' and adding the T-SQL functions it calls (Funcoes.vb).
Imports System.Data.Common

Public NotInheritable Class SqlServerFactory
    Inherits DbProviderFactory

    Public Shared ReadOnly Instance As New SqlServerFactory

    Shared Sub New()
        Funcoes.Registrar()
    End Sub

    Public Overrides Function CreateConnection() As DbConnection
        Return New SqlServerConnection
    End Function

    Public Overrides Function CreateCommand() As DbCommand
        Return New SqlServerCommand
    End Function

    Public Overrides Function CreateParameter() As DbParameter
        Return New Mono.Data.Sqlite.SqliteParameter
    End Function

    Public Overrides Function CreateDataAdapter() As DbDataAdapter
        Return New SqlServerDataAdapter
    End Function

End Class

Public NotInheritable Class SqlServerDataAdapter
    Inherits DbDataAdapter
End Class
