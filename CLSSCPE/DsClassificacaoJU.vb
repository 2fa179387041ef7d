''' <summary>
''' Holds classifications as IDClassificacao and Classificacao in TbClassificacaoJU, added to Tables
''' at construction. The row class declares no typed properties.
''' </summary>
Public Class DsClassificacaoJU
    Inherits DataSet

    Public ReadOnly TbClassificacaoJU As New TbClassificacaoJUDataTable

    Public Sub New()
        Tables.Add(TbClassificacaoJU)
    End Sub

    Public Class TbClassificacaoJUDataTable
        Inherits TabelaTipada(Of TbClassificacaoJURow)
        Public Sub New()
            MyBase.New("TbClassificacaoJU", "IDClassificacao", GetType(Integer), "Classificacao", GetType(String))
        End Sub
    End Class

    Public Class TbClassificacaoJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class
End Class
