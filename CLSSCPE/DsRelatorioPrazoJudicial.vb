''' <summary>
''' Holds judicial process rows in TbProcessoJJU, which the constructor adds to Tables. Each row
''' keeps its prazo twice, as the Date PrazoData and as the Integer PrazoDias. Providencia, Login,
''' Assunto and Classificacao are text.
''' </summary>
Public Class DsRelatorioPrazoJudicial
    Inherits DataSet

    Public ReadOnly TbProcessoJJU As New TbProcessoJJUDataTable

    Public Sub New()
        Tables.Add(TbProcessoJJU)
    End Sub

    Public Class TbProcessoJJUDataTable
        Inherits TabelaTipada(Of TbProcessoJJURow)
        Public Sub New()
            MyBase.New("TbProcessoJJU", "IDProcessoJ", GetType(Integer), "Numero", GetType(String), "PrazoData", GetType(Date), "PrazoDias", GetType(Integer),
                       "Providencia", GetType(String), "Login", GetType(String), "Assunto", GetType(String), "Classificacao", GetType(String))
        End Sub
    End Class

    Public Class TbProcessoJJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class
End Class
