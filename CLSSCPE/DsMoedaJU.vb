''' <summary>
''' Wraps one lookup table, TbMoedaJU, with an Integer IDMoeda and a String TipoMoeda, in a DataSet.
''' The constructor adds it to Tables, and its rows declare no properties.
''' </summary>
Public Class DsMoedaJU
    Inherits DataSet

    Public ReadOnly TbMoedaJU As New TbMoedaJUDataTable

    Public Sub New()
        Tables.Add(TbMoedaJU)
    End Sub

    Public Class TbMoedaJUDataTable
        Inherits TabelaTipada(Of TbMoedaJURow)
        Public Sub New()
            MyBase.New("TbMoedaJU", "IDMoeda", GetType(Integer), "TipoMoeda", GetType(String))
        End Sub
    End Class

    Public Class TbMoedaJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class
End Class
