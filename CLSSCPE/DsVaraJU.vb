''' <summary>
''' Lists varas in TbVaraJU, an Integer IDVara with its NomeVara text; the constructor adds the
''' table to Tables, and rows have no typed properties.
''' </summary>
Public Class DsVaraJU
    Inherits DataSet

    Public ReadOnly TbVaraJU As New TbVaraJUDataTable

    Public Sub New()
        Tables.Add(TbVaraJU)
    End Sub

    Public Class TbVaraJUDataTable
        Inherits TabelaTipada(Of TbVaraJURow)
        Public Sub New()
            MyBase.New("TbVaraJU", "IDVara", GetType(Integer), "NomeVara", GetType(String))
        End Sub
    End Class

    Public Class TbVaraJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class
End Class
