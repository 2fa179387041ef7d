' Part of the SQL Server stand-in (see ../SqlServerFactory.vb): creates the database file and runs
' the T-SQL scripts on it, in order. Usage: mono CriarBanco.exe <database file> <script.sql>...
Imports System.IO

Module CriarBanco

    Function Main(args() As String) As Integer
        Using conexao = SqlServer.SqlServerFactory.Instance.CreateConnection()
            conexao.ConnectionString = "Data Source=" & args(0)
            conexao.Open()
            For Each arquivo In args.Skip(1)
                Using comando = conexao.CreateCommand()
                    comando.CommandText = File.ReadAllText(arquivo)
                    comando.ExecuteNonQuery()
                End Using
            Next
        End Using
        Return 0
    End Function

End Module
