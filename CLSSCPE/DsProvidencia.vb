''' <summary>
''' Holds one table, TbProvidenciaJU, which the constructor adds to Tables; its table constructor
''' passes only the name and no column name/type pairs, unlike the other tables here.
''' </summary>
Public Class DsProvidencia
    Inherits DataSet

    Public ReadOnly TbProvidenciaJU As New TbProvidenciaJUDataTable

    Public Sub New()
        Tables.Add(TbProvidenciaJU)
    End Sub

    Public Class TbProvidenciaJUDataTable
        Inherits TabelaTipada(Of TbProvidenciaJURow)
        Public Sub New()
            MyBase.New("TbProvidenciaJU")
        End Sub
    End Class

    Public Class TbProvidenciaJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class
End Class
