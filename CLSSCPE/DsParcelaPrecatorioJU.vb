''' <summary>
''' Holds payment instalments in one table. Item, AnoPgto and IDParcela are Integer, ValorPago and
''' ValorDep are Double, DataPgto is Date and NumDocto is String. The row type declares no
''' properties, so these columns are reached by name.
''' </summary>
Public Class DsParcelaPrecatorioJU
    Inherits DataSet

    Public ReadOnly TbParcelaPrecatorioJU As New TbParcelaPrecatorioJUDataTable

    Public Sub New()
        Tables.Add(TbParcelaPrecatorioJU)
    End Sub

    Public Class TbParcelaPrecatorioJUDataTable
        Inherits TabelaTipada(Of TbParcelaPrecatorioJURow)
        Public Sub New()
            MyBase.New("TbParcelaPrecatorioJU", "Item", GetType(Integer), "AnoPgto", GetType(Integer), "ValorPago", GetType(Double),
                       "DataPgto", GetType(Date), "ValorDep", GetType(Double), "NumDocto", GetType(String), "IDParcela", GetType(Integer))
        End Sub
    End Class

    Public Class TbParcelaPrecatorioJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class
End Class
