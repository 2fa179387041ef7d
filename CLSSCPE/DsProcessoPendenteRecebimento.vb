''' <summary>NovoRelat26: dispatches of administrative processes not yet received.</summary>
Public Class DsProcessoPendenteRecebimento
    Inherits DataSet

    ''' <summary>
    ''' Created with each DataSet instance, so no two instances share a table; a DataTable can
    ''' belong to only one DataSet.
    ''' </summary>
    Public ReadOnly TbProcessoAJU As New TbProcessoAJUDataTable

    Public Sub New()
        Tables.Add(TbProcessoAJU)
    End Sub

    Public Class TbProcessoAJUDataTable
        Inherits TabelaTipada(Of TbProcessoAJURow)
        Public Sub New()
            ' After the table name, arguments come in column name and type pairs; Remetente,
            ' Destinatario, DataHoraEnvio and Providencia describe the dispatch, and Prazo is an
            ' Integer.
            MyBase.New("TbProcessoAJU", "IDProcessoA", GetType(Integer), "Numero", GetType(String), "Data", GetType(Date), "Assunto", GetType(String),
                       "Remetente", GetType(String), "Destinatario", GetType(String), "DataHoraEnvio", GetType(Date), "Providencia", GetType(String),
                       "Prazo", GetType(Integer))
        End Sub
    End Class

    Public Class TbProcessoAJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class
End Class
