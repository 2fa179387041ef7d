''' <summary>
''' Holds administrative process rows for a report in TbProcessoAJU, which the constructor adds to
''' Tables. Rows carry two Date columns, Data and DataHora, plus Tipo, Classificacao, Obs and
''' UsuarioAtual as text. The row class exposes no typed properties.
''' </summary>
Public Class DsRelatorioProcAdmin
    Inherits DataSet

    Public ReadOnly TbProcessoAJU As New TbProcessoAJUDataTable

    Public Sub New()
        Tables.Add(TbProcessoAJU)
    End Sub

    Public Class TbProcessoAJUDataTable
        Inherits TabelaTipada(Of TbProcessoAJURow)
        Public Sub New()
            MyBase.New("TbProcessoAJU", "IDProcessoA", GetType(Integer), "Numero", GetType(String), "Data", GetType(Date), "DataHora", GetType(Date),
                       "Tipo", GetType(String), "Assunto", GetType(String), "Classificacao", GetType(String), "Obs", GetType(String),
                       "UsuarioAtual", GetType(String))
        End Sub
    End Class

    Public Class TbProcessoAJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class
End Class
