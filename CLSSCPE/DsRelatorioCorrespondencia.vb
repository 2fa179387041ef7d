''' <summary>
''' Holds correspondence for a report in one table, TbCorrespondenciaJU, which the constructor
''' registers in Tables. Each row keeps two dates, the document's Data and its DataRecebimento.
''' Especie, Remetente, Destinatario and Usuario are text rather than IDs, and rows have no typed
''' properties.
''' </summary>
Public Class DsRelatorioCorrespondencia
    Inherits DataSet

    Public ReadOnly TbCorrespondenciaJU As New TbCorrespondenciaJUDataTable

    Public Sub New()
        Tables.Add(TbCorrespondenciaJU)
    End Sub

    Public Class TbCorrespondenciaJUDataTable
        Inherits TabelaTipada(Of TbCorrespondenciaJURow)
        Public Sub New()
            MyBase.New("TbCorrespondenciaJU", "IDCorrespondencia", GetType(Integer), "Especie", GetType(String), "Numero", GetType(String),
                       "Data", GetType(Date), "DataRecebimento", GetType(Date), "Remetente", GetType(String), "Assunto", GetType(String),
                       "Destinatario", GetType(String), "Usuario", GetType(String))
        End Sub
    End Class

    Public Class TbCorrespondenciaJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class
End Class
