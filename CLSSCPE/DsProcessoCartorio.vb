' Rows of NovoRelat11 (cartório), NovoRelat13 (precatórios) and NovoRelat17 (no movement for 30 days);
' the date columns are typed so the grids format them (1900-01-01 stands for "none").
Public Class DsProcessoCartorio
    Inherits DataSet

    Public ReadOnly TbProcessoAJU As New TbProcessoAJUDataTable

    Public Sub New()
        Tables.Add(TbProcessoAJU)
    End Sub

    Public Class TbProcessoAJUDataTable
        Inherits TabelaTipada(Of TbProcessoAJURow)
        Public Sub New()
            MyBase.New("TbProcessoAJU", "IDProcessoA", GetType(Integer), "Numero", GetType(String), "Data", GetType(Date), "Assunto", GetType(String),
                       "DataHoraEnvio", GetType(Date), "DataHoraRecebimento", GetType(Date))
        End Sub
    End Class

    Public Class TbProcessoAJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class
End Class
