' Judicial processes listed by NovoRelat3 and NovoRelat9 (and other reports that fill it with their own columns).
Public Class DsRelatorio3
    Inherits DataSet

    Public ReadOnly TbProcessoAJU As New TbProcessoAJUDataTable

    Public Sub New()
        Tables.Add(TbProcessoAJU)
    End Sub

    Public Class TbProcessoAJUDataTable
        Inherits TabelaTipada(Of TbProcessoAJURow)
        Public Sub New()
            MyBase.New("TbProcessoAJU", "IDProcessoJ", GetType(Integer))
        End Sub
    End Class

    Public Class TbProcessoAJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class
End Class
