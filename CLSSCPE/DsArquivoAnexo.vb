''' <summary>
''' Lists attached files as IDArquivo and Nome pairs in TbArquivoAnexo, which the constructor adds
''' to Tables.
''' </summary>
Public Class DsArquivoAnexo
    Inherits DataSet

    Public ReadOnly TbArquivoAnexo As New TbArquivoAnexoDataTable

    Public Sub New()
        Tables.Add(TbArquivoAnexo)
    End Sub

    Public Class TbArquivoAnexoDataTable
        Inherits TabelaTipada(Of TbArquivoAnexoRow)
        Public Sub New()
            MyBase.New("TbArquivoAnexo", "IDArquivo", GetType(Integer), "Nome", GetType(String))
        End Sub
    End Class

    Public Class TbArquivoAnexoRow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
        ''' <summary>
        ''' Only Nome has a typed accessor; IDArquivo has none in this row class.
        ''' </summary>
        Public ReadOnly Property Nome As String
            Get
                Return Texto("Nome")
            End Get
        End Property
    End Class
End Class
