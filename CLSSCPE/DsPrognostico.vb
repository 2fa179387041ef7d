''' <summary>
''' Lists prognoses in one table, TbPrognostico, whose rows pair an Integer IDPrognostico with its
''' Prognostico text; the constructor adds the table to Tables, and the row class adds no typed
''' properties.
''' </summary>
Public Class DsPrognostico
    Inherits DataSet

    Public ReadOnly TbPrognostico As New TbPrognosticoDataTable

    Public Sub New()
        Tables.Add(TbPrognostico)
    End Sub

    Public Class TbPrognosticoDataTable
        Inherits TabelaTipada(Of TbPrognosticoRow)
        Public Sub New()
            MyBase.New("TbPrognostico", "IDPrognostico", GetType(Integer), "Prognostico", GetType(String))
        End Sub
    End Class

    Public Class TbPrognosticoRow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class
End Class
