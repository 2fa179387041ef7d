Public Class ProcessoJudicial

    Private ReadOnly banco As New BancoDados

#Region "Ritos"

    ''' <summary>Rites of the city hall; idRito 0 = all.</summary>
    Public Function ListarRito(ByVal idPrefeitura As Integer, ByVal idRito As Integer) As DsRito
        Dim ds As New DsRito
        banco.Preencher(ds.TbRito, "SELECT IDRito, Rito FROM TbRito WHERE IDPrefeitura = @pref AND (@id = 0 OR IDRito = @id) ORDER BY Rito",
                        "@pref", idPrefeitura, "@id", idRito)
        Return ds
    End Function

    ''' <summary>Inserts the rite; 0 when the city hall already has it, else the new ID.</summary>
    Public Function IncluirRito(ByVal idPrefeitura As Integer, ByVal rito As String) As Integer
        If banco.Numero("SELECT COUNT(*) FROM TbRito WHERE IDPrefeitura = @pref AND Rito = @rito", "@pref", idPrefeitura, "@rito", rito) > 0 Then Return 0
        Return banco.Inserir("INSERT INTO TbRito (IDPrefeitura, Rito) VALUES (@pref, @rito)", "@pref", idPrefeitura, "@rito", rito)
    End Function

    Public Sub AlterarRito(ByVal idRito As Integer, ByVal rito As String)
        banco.Executar("UPDATE TbRito SET Rito = @rito WHERE IDRito = @id", "@rito", rito, "@id", idRito)
    End Sub

    Public Sub ExcluirRito(ByVal idRito As Integer)
        banco.Executar("DELETE FROM TbRito WHERE IDRito = @id", "@id", idRito)
    End Sub

#End Region

#Region "Eventos"

    ''' <summary>Events of the city hall; idEvento 0 = all.</summary>
    Public Function ListarEvento(ByVal idPrefeitura As Integer, ByVal idEvento As Integer) As DsEvento
        Dim ds As New DsEvento
        banco.Preencher(ds.TbEvento, "SELECT IDEvento, Evento FROM TbEvento WHERE IDPrefeitura = @pref AND (@id = 0 OR IDEvento = @id) ORDER BY Evento",
                        "@pref", idPrefeitura, "@id", idEvento)
        Return ds
    End Function

    ''' <summary>Inserts the event; 0 when the city hall already has it, else the new ID.</summary>
    Public Function IncluirEvento(ByVal idPrefeitura As Integer, ByVal evento As String) As Integer
        If banco.Numero("SELECT COUNT(*) FROM TbEvento WHERE IDPrefeitura = @pref AND Evento = @evento", "@pref", idPrefeitura, "@evento", evento) > 0 Then Return 0
        Return banco.Inserir("INSERT INTO TbEvento (IDPrefeitura, Evento) VALUES (@pref, @evento)", "@pref", idPrefeitura, "@evento", evento)
    End Function

#End Region

#Region "Prognósticos"

    ''' <summary>Prognoses of the city hall; idPrognostico 0 = all.</summary>
    Public Function ListarPrognostico(ByVal idPrefeitura As Integer, ByVal idPrognostico As Integer) As DsPrognostico
        Dim ds As New DsPrognostico
        banco.Preencher(ds.TbPrognostico, "SELECT IDPrognostico, Prognostico FROM TbPrognostico WHERE IDPrefeitura = @pref AND (@id = 0 OR IDPrognostico = @id) ORDER BY Prognostico",
                        "@pref", idPrefeitura, "@id", idPrognostico)
        Return ds
    End Function

    ''' <summary>Inserts the prognosis; 0 when the city hall already has it, else the new ID.</summary>
    Public Function IncluirPrognostico(ByVal idPrefeitura As Integer, ByVal prognostico As String) As Integer
        If banco.Numero("SELECT COUNT(*) FROM TbPrognostico WHERE IDPrefeitura = @pref AND Prognostico = @prog", "@pref", idPrefeitura, "@prog", prognostico) > 0 Then Return 0
        Return banco.Inserir("INSERT INTO TbPrognostico (IDPrefeitura, Prognostico) VALUES (@pref, @prog)", "@pref", idPrefeitura, "@prog", prognostico)
    End Function

#End Region

End Class
