Imports System.Configuration
Imports System.Globalization

''' <summary>
''' Opens connections through the provider that Web.config names for the "SCPE" connection string
''' and runs parameterized SQL. Parameters are given in pairs: name, value.
''' </summary>
Public Class BancoDados

    Private Function Fabrica() As DbProviderFactory
        Return DbProviderFactories.GetFactory(ConfigurationManager.ConnectionStrings("SCPE").ProviderName)
    End Function

    Public Function AbrirConexao() As DbConnection
        Dim config As ConnectionStringSettings = ConfigurationManager.ConnectionStrings("SCPE")
        Dim conexao As DbConnection = Fabrica().CreateConnection()
        conexao.ConnectionString = config.ConnectionString
        conexao.Open()
        Return conexao
    End Function

    Private Function CriarComando(conexao As DbConnection, sql As String, parametros() As Object) As DbCommand
        Dim comando As DbCommand = conexao.CreateCommand()
        comando.CommandText = sql
        For i As Integer = 0 To parametros.Length - 2 Step 2
            Dim p As DbParameter = comando.CreateParameter()
            p.ParameterName = CStr(parametros(i))
            p.Value = If(parametros(i + 1) Is Nothing, DBNull.Value, parametros(i + 1))
            comando.Parameters.Add(p)
        Next
        Return comando
    End Function

    ''' <summary>Fills the table (of a typed DataSet or not) with the rows of the query.</summary>
    Public Sub Preencher(tabela As DataTable, sql As String, ParamArray parametros() As Object)
        Using conexao As DbConnection = AbrirConexao(), comando As DbCommand = CriarComando(conexao, sql, parametros)
            ' A data adapter adds no key of its own, so rows that repeat an id (joins, unions) load as they come.
            Using adaptador As DbDataAdapter = Fabrica().CreateDataAdapter()
                adaptador.SelectCommand = comando
                adaptador.Fill(tabela)
            End Using
        End Using
    End Sub

    Public Function Escalar(sql As String, ParamArray parametros() As Object) As Object
        Using conexao As DbConnection = AbrirConexao(), comando As DbCommand = CriarComando(conexao, sql, parametros)
            Return comando.ExecuteScalar()
        End Using
    End Function

    Public Function Executar(sql As String, ParamArray parametros() As Object) As Integer
        Using conexao As DbConnection = AbrirConexao(), comando As DbCommand = CriarComando(conexao, sql, parametros)
            Return comando.ExecuteNonQuery()
        End Using
    End Function

    ''' <summary>Runs an INSERT and returns the identity of the new row.</summary>
    Public Function Inserir(sql As String, ParamArray parametros() As Object) As Integer
        Return Convert.ToInt32(Escalar(sql & "; SELECT SCOPE_IDENTITY()", parametros))
    End Function

    Public Function Texto(sql As String, ParamArray parametros() As Object) As String
        Dim valor As Object = Escalar(sql, parametros)
        Return If(valor Is Nothing OrElse IsDBNull(valor), "", Convert.ToString(valor))
    End Function

    Public Function Numero(sql As String, ParamArray parametros() As Object) As Integer
        Dim valor As Object = Escalar(sql, parametros)
        Return If(valor Is Nothing OrElse IsDBNull(valor), 0, Convert.ToInt32(valor))
    End Function

    ''' <summary>Reads a date the pages hand over as text in the pt-BR form (dd/MM/yyyy [HH:mm[:ss]]).</summary>
    Public Shared Function Data(valor As Object) As Object
        If valor Is Nothing OrElse IsDBNull(valor) Then Return DBNull.Value
        If TypeOf valor Is Date Then Return valor
        If CStr(valor).Trim() = "" Then Return DBNull.Value
        Return Date.Parse(CStr(valor), New CultureInfo("pt-BR"))
    End Function

    ''' <summary>The day after the date the page passes as text: a period "up to" that date includes the whole day.</summary>
    Public Shared Function DiaSeguinte(ByVal valor As Object) As Date
        Return CDate(Data(valor)).AddDays(1)
    End Function

End Class
