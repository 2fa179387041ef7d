''' <summary>
''' Holds audit rows for an SMS report in TbAuditoriaJU: DataHora, Login, Acao and Tipo, plus
''' IDProcesso and Numero. Tipo, IDProcesso and Numero share their names with columns that
''' RegistraProcessoEnviadoPorSMS in EnvioSMS inserts into TbEnvioSMSJU.
''' </summary>
Public Class DsRelatorioSMS
    Inherits DataSet

    Public ReadOnly TbAuditoriaJU As New TbAuditoriaJUDataTable

    Public Sub New()
        Tables.Add(TbAuditoriaJU)
    End Sub

    Public Class TbAuditoriaJUDataTable
        Inherits TabelaTipada(Of TbAuditoriaJURow)
        Public Sub New()
            MyBase.New("TbAuditoriaJU", "DataHora", GetType(Date), "Login", GetType(String), "Acao", GetType(String), "Tipo", GetType(String),
                       "IDProcesso", GetType(Integer), "Numero", GetType(String))
        End Sub
    End Class

    Public Class TbAuditoriaJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class
End Class
