' Per user, the administrative processes, judicial processes and precatórios registered in a period (NovoRelat6).
Public Class DsProducaoAdmin
    Inherits DataSet

    Public ReadOnly TbProcessoJU As New TbProcessoJUDataTable

    Public Sub New()
        Tables.Add(TbProcessoJU)
    End Sub

    Public Class TbProcessoJUDataTable
        Inherits TabelaTipada(Of TbProcessoJURow)
        Public Sub New()
            ' One row per user: Login, Nome and Secretaria are text, and ProcessosAdmin,
            ' ProcessosJudiciais and Precatorios are Integer counts of the three kinds the class
            ' comment lists for the period.
            MyBase.New("TbProcessoJU", "Login", GetType(String), "Nome", GetType(String), "Secretaria", GetType(String), "ProcessosAdmin", GetType(Integer), "ProcessosJudiciais", GetType(Integer), "Precatorios", GetType(Integer))
        End Sub
    End Class

    Public Class TbProcessoJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class
End Class
