''' <summary>
''' Holds TbAuditoria, whose constructor passes only its name to the base constructor. No columns
''' are declared here, and the row class adds no properties.
''' </summary>
Public Class DsDetalhesAuditoria1
    Inherits DataSet

    Public ReadOnly TbAuditoria As New TbAuditoriaDataTable

    Public Sub New()
        Tables.Add(TbAuditoria)
    End Sub

    Public Class TbAuditoriaDataTable
        Inherits TabelaTipada(Of TbAuditoriaRow)
        Public Sub New()
            MyBase.New("TbAuditoria")
        End Sub
    End Class

    Public Class TbAuditoriaRow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class
End Class
