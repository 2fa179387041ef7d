''' <summary>
''' Holds TbRemessaAJU, whose constructor passes only the table name and declares no columns, unlike
''' TbRemessaCJU in DsDetalhesCJU. Its row class adds no properties.
''' </summary>
Public Class DsDetalhesAJU
    Inherits DataSet

    Public ReadOnly TbRemessaAJU As New TbRemessaAJUDataTable

    Public Sub New()
        Tables.Add(TbRemessaAJU)
    End Sub

    Public Class TbRemessaAJUDataTable
        Inherits TabelaTipada(Of TbRemessaAJURow)
        Public Sub New()
            MyBase.New("TbRemessaAJU")
        End Sub
    End Class

    Public Class TbRemessaAJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class
End Class
