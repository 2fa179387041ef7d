Imports System.Globalization

''' <summary>
''' Internal messages between the users of one city hall (TbMensagemJU). A message is 'NÃO LIDA' until
''' its recipient reads it ('LIDA').
''' </summary>
Public Class Mensagem

    Private ReadOnly banco As New BancoDados

    Private Const Colunas As String = "SELECT m.IDMensagem, m.DataEnvio, r.Nome AS Remetente, d.Nome AS Destinatario, m.Assunto, m.Status, m.Mensagem " &
        "FROM TbMensagemJU m INNER JOIN TbUsuarioJU r ON r.IDUsuario = m.IDRemetente INNER JOIN TbUsuarioJU d ON d.IDUsuario = m.IDDestinatario "

    ''' <summary>Stores the message for the user of the city hall with this name (as the user list shows it).</summary>
    Public Sub EnviarMensagem(ByVal idPrefeitura As Integer, ByVal idRemetente As Integer, ByVal destinatario As String, ByVal assunto As String, ByVal mensagem As String)
        banco.Executar("INSERT INTO TbMensagemJU (IDPrefeitura, IDRemetente, IDDestinatario, Assunto, Mensagem, DataEnvio, Status) " &
                       "SELECT @pref, @rem, IDUsuario, @assunto, @mensagem, @data, 'NÃO LIDA' FROM TbUsuarioJU WHERE IDPrefeitura = @pref AND Nome = @nome",
                       "@pref", idPrefeitura, "@rem", idRemetente, "@assunto", assunto, "@mensagem", mensagem, "@data", Date.Now, "@nome", destinatario)
    End Sub

    ''' <summary>The column that holds the user: the recipient for received messages (tipo 1), the sender for sent ones (tipo 2).</summary>
    Private Shared Function ColunaDoUsuario(ByVal tipo As Integer) As String
        Return If(tipo = 1, "m.IDDestinatario", "m.IDRemetente")
    End Function

    ''' <summary>The user's received (tipo 1) or sent (tipo 2) messages, newest first.</summary>
    Public Function ListarMensagem(ByVal idUsuario As Integer, ByVal tipo As Integer) As DsMensagemJU
        Dim ds As New DsMensagemJU
        banco.Preencher(ds.TbMensagemJU, Colunas & "WHERE " & ColunaDoUsuario(tipo) & " = @id ORDER BY m.DataEnvio DESC, m.IDMensagem DESC",
                        "@id", idUsuario)
        Return ds
    End Function

    ''' <summary>The user's received (tipo 1) or sent (tipo 2) messages whose subject (filtro 1) or sender's name (3) contains the text, or sent on that day (2).</summary>
    Public Function ListarMensagemPorFiltro(ByVal idUsuario As Integer, ByVal texto As String, ByVal filtro As Integer, ByVal tipo As Integer) As DsMensagemJU
        Dim ds As New DsMensagemJU
        Dim dono As String = ColunaDoUsuario(tipo) & " = @id AND "
        Dim ordem As String = " ORDER BY m.DataEnvio DESC, m.IDMensagem DESC"
        Select Case filtro
            Case 1
                banco.Preencher(ds.TbMensagemJU, Colunas & "WHERE " & dono & "m.Assunto LIKE @texto" & ordem, "@id", idUsuario, "@texto", "%" & texto & "%")
            Case 2
                Dim dia As Date
                If Date.TryParse(texto, New CultureInfo("pt-BR"), DateTimeStyles.None, dia) Then
                    banco.Preencher(ds.TbMensagemJU, Colunas & "WHERE " & dono & "m.DataEnvio >= @dia AND m.DataEnvio < @seguinte" & ordem,
                                    "@id", idUsuario, "@dia", dia.Date, "@seguinte", dia.Date.AddDays(1))
                End If
            Case 3
                banco.Preencher(ds.TbMensagemJU, Colunas & "WHERE " & dono & "r.Nome LIKE @texto" & ordem, "@id", idUsuario, "@texto", "%" & texto & "%")
        End Select
        Return ds
    End Function

    ''' <summary>One message as row 0.</summary>
    Public Function ListarMensagemPorID(ByVal idMensagem As Integer) As DsMensagemJU
        Dim ds As New DsMensagemJU
        banco.Preencher(ds.TbMensagemJU, Colunas & "WHERE m.IDMensagem = @id", "@id", idMensagem)
        Return ds
    End Function

    Public Function PegaTotalMensagemEnviada(ByVal idUsuario As Integer) As Integer
        Return banco.Numero("SELECT COUNT(*) FROM TbMensagemJU WHERE IDRemetente = @id", "@id", idUsuario)
    End Function

    Public Function PegaTotalMensagemRecebida(ByVal idUsuario As Integer) As Integer
        Return banco.Numero("SELECT COUNT(*) FROM TbMensagemJU WHERE IDDestinatario = @id", "@id", idUsuario)
    End Function

    Public Sub AlterarStatusMensagem(ByVal idMensagem As Integer)
        banco.Executar("UPDATE TbMensagemJU SET Status = 'LIDA' WHERE IDMensagem = @id", "@id", idMensagem)
    End Sub

    Public Sub ExcluirMensagem(ByVal idMensagem As Integer)
        banco.Executar("DELETE FROM TbMensagemJU WHERE IDMensagem = @id", "@id", idMensagem)
    End Sub

End Class
