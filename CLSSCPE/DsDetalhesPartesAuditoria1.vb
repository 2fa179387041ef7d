''' <summary>
''' Holds TbPartes with only its table name passed to the base constructor, so no columns are
''' declared here. The row class adds no properties.
''' </summary>
Public Class DsDetalhesPartesAuditoria1
    Inherits DataSet

    Public ReadOnly TbPartes As New TbPartesDataTable

    Public Sub New()
        Tables.Add(TbPartes)
    End Sub

    Public Class TbPartesDataTable
        Inherits TabelaTipada(Of TbPartesRow)
        Public Sub New()
            MyBase.New("TbPartes")
        End Sub
    End Class

    Public Class TbPartesRow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class
End Class
