''' <summary>
''' Holds publication details in TbDetalhesArquivoPublicacaoJU, one row per IDDetalhe with
''' DataPublicacao, NumeroProcesso and Teor. Only the date has a typed property.
''' </summary>
Public Class DsDetalheArquivo
    Inherits DataSet

    Public ReadOnly TbDetalhesArquivoPublicacaoJU As New TbDetalhesArquivoPublicacaoJUDataTable

    Public Sub New()
        Tables.Add(TbDetalhesArquivoPublicacaoJU)
    End Sub

    Public Class TbDetalhesArquivoPublicacaoJUDataTable
        Inherits TabelaTipada(Of TbDetalhesArquivoPublicacaoJURow)
        Public Sub New()
            MyBase.New("TbDetalhesArquivoPublicacaoJU", "IDDetalhe", GetType(Integer), "DataPublicacao", GetType(Date),
                       "NumeroProcesso", GetType(String), "Teor", GetType(String))
        End Sub
    End Class

    Public Class TbDetalhesArquivoPublicacaoJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
        ''' <summary>The day as the pages show it (dd/MM/yyyy).</summary>
        Public ReadOnly Property DataPublicacao As String
            Get
                ' The column stays Date; only this property turns it into text. In a custom format
                ' string, '/' stands for the current culture's date separator, so the output
                ' follows the running thread's culture.
                Return Data("DataPublicacao").ToString("dd/MM/yyyy")
            End Get
        End Property
    End Class
End Class
