''' <summary>
''' Holds a two-column lookup table, an Integer IDEspecie and a String EspecieDocto, inside a
''' DataSet. Each instance creates its own table and registers it in Tables from the constructor.
''' </summary>
Public Class DsEspecieDocJU
    Inherits DataSet

    Public ReadOnly TbEspecieDocJU As New TbEspecieDocJUDataTable

    Public Sub New()
        Tables.Add(TbEspecieDocJU)
    End Sub

    Public Class TbEspecieDocJUDataTable
        Inherits TabelaTipada(Of TbEspecieDocJURow)
        Public Sub New()
            MyBase.New("TbEspecieDocJU", "IDEspecie", GetType(Integer), "EspecieDocto", GetType(String))
        End Sub
    End Class

    Public Class TbEspecieDocJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class
End Class
