''' <summary>
''' Lists secretarias in TbSecretariaJU as an Integer IDSecretaria with its Secretaria text. Other
''' tables here, such as TbUsuarioJU, hold a String Secretaria column rather than this ID.
''' </summary>
Public Class DsSecretariaJU
    Inherits DataSet

    Public ReadOnly TbSecretariaJU As New TbSecretariaJUDataTable

    Public Sub New()
        Tables.Add(TbSecretariaJU)
    End Sub

    Public Class TbSecretariaJUDataTable
        Inherits TabelaTipada(Of TbSecretariaJURow)
        Public Sub New()
            MyBase.New("TbSecretariaJU", "IDSecretaria", GetType(Integer), "Secretaria", GetType(String))
        End Sub
    End Class

    Public Class TbSecretariaJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class
End Class
