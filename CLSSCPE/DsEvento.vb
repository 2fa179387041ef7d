''' <summary>
''' Wraps one table, TbEvento, with an Integer IDEvento and a String Evento, in a DataSet. Each
''' instance makes its own table object and adds it to Tables when constructed.
''' </summary>
Public Class DsEvento
    Inherits DataSet

    Public ReadOnly TbEvento As New TbEventoDataTable

    Public Sub New()
        Tables.Add(TbEvento)
    End Sub

    Public Class TbEventoDataTable
        Inherits TabelaTipada(Of TbEventoRow)
        Public Sub New()
            MyBase.New("TbEvento", "IDEvento", GetType(Integer), "Evento", GetType(String))
        End Sub
    End Class

    Public Class TbEventoRow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class
End Class
