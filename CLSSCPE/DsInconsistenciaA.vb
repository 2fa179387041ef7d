' Administrative processes with an inconsistency (NovoRelat4), and what it is.
Public Class DsInconsistenciaA
    Inherits DataSet

    Public ReadOnly TbProcessoAJU As New TbProcessoAJUDataTable

    Public Sub New()
        Tables.Add(TbProcessoAJU)
    End Sub

    Public Class TbProcessoAJUDataTable
        Inherits TabelaTipada(Of TbProcessoAJURow)
        ''' <summary>
        ''' Seven columns: IDProcessoA is Integer, Data is Date, and the other five, Inconsistencia
        ''' included, are String.
        ''' </summary>
        Public Sub New()
            MyBase.New("TbProcessoAJU", "IDProcessoA", GetType(Integer), "Numero", GetType(String), "Data", GetType(Date), "Tipo", GetType(String), "Assunto", GetType(String), "UsuarioAtual", GetType(String), "Inconsistencia", GetType(String))
        End Sub
    End Class

    ''' <summary>
    ''' The row type adds no properties, so every column is reached by its name, exactly as declared
    ''' in the table constructor.
    ''' </summary>
    Public Class TbProcessoAJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class
End Class
