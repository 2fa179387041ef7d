' Rows of NovoRelat1 (the SQL the page builds: data and Prazo come as dd/mm/yy text).
Public Class DsRelatorio1
    Inherits DataSet

    ''' <summary>
    ''' Each instance creates and owns its own table, since a DataTable can belong to only one
    ''' DataSet.
    ''' </summary>
    Public ReadOnly TbProcessoAJU As New TbProcessoAJUDataTable

    Public Sub New()
        Tables.Add(TbProcessoAJU)
    End Sub

    Public Class TbProcessoAJUDataTable
        Inherits TabelaTipada(Of TbProcessoAJURow)
        Public Sub New()
            ' Data and Prazo are String columns, so sorting on them compares text day first:
            ' '05/01/24' sorts before '20/12/23'. UsuarioAtual, Cartorio and AssessorResp hold
            ' text.
            MyBase.New("TbProcessoAJU", "IDProcessoA", GetType(Integer), "Numero", GetType(String), "Data", GetType(String), "Interessado", GetType(String),
                       "Assunto", GetType(String), "UsuarioAtual", GetType(String), "Prazo", GetType(String), "Cartorio", GetType(String),
                       "AssessorResp", GetType(String))
        End Sub
    End Class

    Public Class TbProcessoAJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class
End Class
