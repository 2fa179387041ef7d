' Judicial processes with an inconsistency (NovoRelat5), and what it is.
Public Class DsInconsistenciaJ
    Inherits DataSet

    Public ReadOnly TbProcessoJJU As New TbProcessoJJUDataTable

    Public Sub New()
        Tables.Add(TbProcessoJJU)
    End Sub

    Public Class TbProcessoJJUDataTable
        Inherits TabelaTipada(Of TbProcessoJJURow)
        Public Sub New()
            ' Seven columns, as in the administrative list, but with DataDistribuicao as the Date
            ' column and NomeForum and Login in place of Tipo and UsuarioAtual.
            MyBase.New("TbProcessoJJU", "IDProcessoJ", GetType(Integer), "Numero", GetType(String), "DataDistribuicao", GetType(Date), "Assunto", GetType(String), "NomeForum", GetType(String), "Login", GetType(String), "Inconsistencia", GetType(String))
        End Sub
    End Class

    ''' <summary>
    ''' The row type adds no properties, so callers read these columns by the names declared above.
    ''' </summary>
    Public Class TbProcessoJJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class
End Class
