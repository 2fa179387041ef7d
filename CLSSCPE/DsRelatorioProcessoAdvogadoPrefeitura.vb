''' <summary>NovoRelat20: judicial processes counted per lawyer of the city hall ("" = none of them).</summary>
Public Class DsRelatorioProcessoAdvogadoPrefeitura
    Inherits DataSet

    Public ReadOnly TbProcessoJJU As New TbProcessoJJUDataTable

    Public Sub New()
        Tables.Add(TbProcessoJJU)
    End Sub

    Public Class TbProcessoJJUDataTable
        Inherits TabelaTipada(Of TbProcessoJJURow)
        Public Sub New()
            ' Only two columns: Advogado text as the grouping key and Qtdade as its Integer count.
            ' There is no process ID, so rows cannot be traced back to the processes counted.
            MyBase.New("TbProcessoJJU", "Advogado", GetType(String), "Qtdade", GetType(Integer))
        End Sub
    End Class

    Public Class TbProcessoJJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class
End Class
