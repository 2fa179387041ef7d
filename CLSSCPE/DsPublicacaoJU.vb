''' <summary>
''' Holds a judicial process's publications in TbPublicacaoJU and reads IDProcessoJ, Numero, Data
''' and DataCadastrado through typed properties. ImportaPublicacao.Vincular writes rows to a table
''' with this name. It copies Data from the imported DataPublicacao and sets DataCadastrado to the
''' moment of linking.
''' </summary>
Public Class DsPublicacaoJU
    Inherits DataSet

    Public ReadOnly TbPublicacaoJU As New TbPublicacaoJUDataTable

    Public Sub New()
        Tables.Add(TbPublicacaoJU)
    End Sub

    Public Class TbPublicacaoJUDataTable
        Inherits TabelaTipada(Of TbPublicacaoJURow)
        Public Sub New()
            MyBase.New("TbPublicacaoJU", "IDPublicacao", GetType(Integer), "IDProcessoJ", GetType(Integer), "Numero", GetType(String),
                       "Data", GetType(Date), "DataCadastrado", GetType(Date), "Teor", GetType(String), "Lida", GetType(String))
        End Sub
    End Class

    Public Class TbPublicacaoJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
        Public ReadOnly Property IDProcessoJ As Integer
            Get
                Return Inteiro("IDProcessoJ")
            End Get
        End Property
        Public ReadOnly Property Numero As String
            Get
                Return Texto("Numero")
            End Get
        End Property
        Public ReadOnly Property Data As Date
            Get
                ' MyBase is required: inside this class the name Data means this property, so an
                ' unqualified Data(...) would not reach the base helper.
                Return MyBase.Data("Data")
            End Get
        End Property
        Public ReadOnly Property DataCadastrado As Date
            Get
                Return MyBase.Data("DataCadastrado")
            End Get
        End Property
    End Class
End Class
