''' <summary>
''' Wraps one table named TbInteressadoJU in a DataSet, which the constructor builds and adds to
''' Tables. Its table constructor passes only the table name, so no columns are declared here.
''' </summary>
Public Class DsInteressado
    Inherits DataSet

    Public ReadOnly TbInteressadoJU As New TbInteressadoJUDataTable

    Public Sub New()
        Tables.Add(TbInteressadoJU)
    End Sub

    Public Class TbInteressadoJUDataTable
        Inherits TabelaTipada(Of TbInteressadoJURow)
        Public Sub New()
            MyBase.New("TbInteressadoJU")
        End Sub
    End Class

    Public Class TbInteressadoJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class
End Class
