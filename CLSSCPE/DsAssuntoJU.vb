''' <summary>
''' Holds subjects as IDAssunto and Assunto in TbAssuntoJU. Its row class adds no properties, so
''' neither column has a typed accessor.
''' </summary>
Public Class DsAssuntoJU
    Inherits DataSet

    Public ReadOnly TbAssuntoJU As New TbAssuntoJUDataTable

    Public Sub New()
        Tables.Add(TbAssuntoJU)
    End Sub

    Public Class TbAssuntoJUDataTable
        Inherits TabelaTipada(Of TbAssuntoJURow)
        Public Sub New()
            MyBase.New("TbAssuntoJU", "IDAssunto", GetType(Integer), "Assunto", GetType(String))
        End Sub
    End Class

    Public Class TbAssuntoJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class
End Class
