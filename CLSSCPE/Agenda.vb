''' <summary>
''' The personal agenda of each user: appointments (compromissos) with subject, reference, action and
''' date and time (TbAgendaJU).
''' </summary>
Public Class Agenda

    Private ReadOnly banco As New BancoDados

    ''' <summary>
    ''' The constant already holds SELECT and the FROM, and ends in a space, so callers append
    ''' "WHERE ..." directly.
    ''' </summary>
    Private Const Colunas As String = "SELECT IDAgenda, DataHora, Assunto, Referencia, Providencia FROM TbAgendaJU "

    ''' <summary>dataHora as the page gives it: dd/MM/yyyy HH:mm.</summary>
    Public Sub IncluirAgenda(ByVal idUsuario As Integer, ByVal assunto As String, ByVal referencia As String, ByVal providencia As String, ByVal dataHora As String)
        ' BancoDados.Data parses the text with pt-BR rules, so day comes before month. Blank or
        ' missing text is stored as NULL, and unparsable text throws before the insert.
        banco.Executar("INSERT INTO TbAgendaJU (IDUsuario, Assunto, Referencia, Providencia, DataHora) VALUES (@user, @assunto, @ref, @prov, @data)",
                       "@user", idUsuario, "@assunto", assunto, "@ref", referencia, "@prov", providencia, "@data", BancoDados.Data(dataHora))
    End Sub

    ''' <summary>The user's appointments ordered by date and time (ordem 1), subject (2) or reference (3).</summary>
    Public Function ListarAgendaPorUsuario(ByVal idUsuario As Integer, ByVal ordem As Integer) As DsAgendaJU
        Dim ds As New DsAgendaJU
        ' Only ordem 2 or 3 changes the column; every other value, 0 included, sorts by DataHora.
        ' The column name comes only from these literals, never from caller text.
        Dim campo As String = "DataHora"
        If ordem = 2 Then campo = "Assunto"
        If ordem = 3 Then campo = "Referencia"
        ' IDAgenda breaks ties, so appointments with the same sort value keep a stable order from
        ' one call to the next.
        banco.Preencher(ds.TbAgendaJU, Colunas & "WHERE IDUsuario = @user ORDER BY " & campo & ", IDAgenda", "@user", idUsuario)
        Return ds
    End Function

    ''' <summary>One appointment as row 0.</summary>
    Public Function ListarAgenda(ByVal idAgenda As Integer) As DsAgendaJU
        Dim ds As New DsAgendaJU
        ' An unknown ID leaves the table empty, so check the row count before reading row 0.
        banco.Preencher(ds.TbAgendaJU, Colunas & "WHERE IDAgenda = @id", "@id", idAgenda)
        Return ds
    End Function

    Public Function PegaTotalCadastros(ByVal idUsuario As String) As Integer
        ' CInt throws on text that is not a number, before any query runs.
        Return banco.Numero("SELECT COUNT(*) FROM TbAgendaJU WHERE IDUsuario = @user", "@user", CInt(idUsuario))
    End Function

    Public Sub AlterarAgenda(ByVal idAgenda As Integer, ByVal assunto As String, ByVal referencia As String, ByVal providencia As String, ByVal dataHora As String)
        ' The same date parsing as on insert applies; a blank dataHora clears DataHora to NULL.
        banco.Executar("UPDATE TbAgendaJU SET Assunto = @assunto, Referencia = @ref, Providencia = @prov, DataHora = @data WHERE IDAgenda = @id",
                       "@assunto", assunto, "@ref", referencia, "@prov", providencia, "@data", BancoDados.Data(dataHora), "@id", idAgenda)
    End Sub

    Public Sub ExcluirAgenda(ByVal idAgenda As Integer)
        banco.Executar("DELETE FROM TbAgendaJU WHERE IDAgenda = @id", "@id", idAgenda)
    End Sub

End Class
