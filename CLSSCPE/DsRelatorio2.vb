' Rows of NovoRelat2 (the batch the page builds).
Public Class DsRelatorio2
    Inherits DataSet

    Public ReadOnly TbProcessoJJU As New TbProcessoJJUDataTable

    Public Sub New()
        ' Registers the table so it is reachable through Tables as TbProcessoJJU as well as
        ' through the field.
        Tables.Add(TbProcessoJJU)
    End Sub

    Public Class TbProcessoJJUDataTable
        Inherits TabelaTipada(Of TbProcessoJJURow)
        Public Sub New()
            ' Mixes several groups of columns. The judicial process columns run from IDProcessoJ
            ' to PrefeituraComo, with Arquivado and TemProcAdmin as String rather than Boolean.
            ' Next come the administrative link NumProcAdmin and AnoProcAdmin, the dispatch
            ' columns Providencia and DataHoraEnvio, and an Integer Fase. Login is text.
            MyBase.New("TbProcessoJJU", "IDPrefeitura", GetType(Integer), "IDProcessoJ", GetType(Integer), "Numero", GetType(String), "Arquivado", GetType(String),
                       "DataDistribuicao", GetType(Date), "Requerente", GetType(String), "Requerido", GetType(String), "Acao", GetType(String),
                       "TemProcAdmin", GetType(String), "NomeForum", GetType(String), "CartorioVara", GetType(String), "PrefeituraComo", GetType(String),
                       "Login", GetType(String), "NumProcAdmin", GetType(String), "AnoProcAdmin", GetType(Integer), "Providencia", GetType(String),
                       "DataHoraEnvio", GetType(Date), "Fase", GetType(Integer))
        End Sub
    End Class

    Public Class TbProcessoJJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class
End Class
