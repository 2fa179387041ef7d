''' <summary>Result of the extract search: judicial processes fill IDProcessoJ, administrative ones IDProcessoA.</summary>
Public Class DsPesquisa
    Inherits DataSet

    Public ReadOnly TbProcessoJU As New TbProcessoJUDataTable

    Public Sub New()
        Tables.Add(TbProcessoJU)
    End Sub

    Public Class TbProcessoJUDataTable
        Inherits TabelaTipada(Of TbProcessoJURow)
        Public Sub New()
            ' IDProcessoJ and IDProcessoA are both Integer columns of the same row. Because only
            ' one is filled for a given process, a reader must check which one holds a value
            ' before using it as a key.
            MyBase.New("TbProcessoJU", "IDProcessoJ", GetType(Integer), "IDProcessoA", GetType(Integer), "Numero", GetType(String),
                       "Data", GetType(Date), "Tipo", GetType(String), "Assunto", GetType(String))
        End Sub
    End Class

    ''' <summary>
    ''' The row type adds no properties, so the six columns are read by the names declared above.
    ''' </summary>
    Public Class TbProcessoJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class
End Class
