''' <summary>NovoRelat18: judicial processes counted per responsible adviser ("" = none).</summary>
Public Class DsRelatorioAssessor
    Inherits DataSet

    Public ReadOnly TbProcessoJJU As New TbProcessoJJUDataTable

    Public Sub New()
        ' Tables.Add makes the table reachable under the name TbProcessoJJU.
        Tables.Add(TbProcessoJJU)
    End Sub

    Public Class TbProcessoJJUDataTable
        Inherits TabelaTipada(Of TbProcessoJJURow)
        Public Sub New()
            ' Two columns only, Assessor text and an Integer Qtdade, so the table holds totals,
            ' not the processes behind them.
            MyBase.New("TbProcessoJJU", "Assessor", GetType(String), "Qtdade", GetType(Integer))
        End Sub
    End Class

    Public Class TbProcessoJJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class
End Class
