''' <summary>
''' Holds a single String column, Nome1, in a table named TbParteJU, the same name DsParteJU uses.
''' Each sits in its own DataSet, so there is no clash. However, DataSet.Merge matches tables by
''' name and would pair the two.
''' </summary>
Public Class DsParteConcatenada
    Inherits DataSet

    Public ReadOnly TbParteJU As New TbParteJUDataTable

    Public Sub New()
        Tables.Add(TbParteJU)
    End Sub

    Public Class TbParteJUDataTable
        Inherits TabelaTipada(Of TbParteJURow)
        Public Sub New()
            MyBase.New("TbParteJU", "Nome1", GetType(String))
        End Sub
    End Class

    Public Class TbParteJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
        Public ReadOnly Property Nome1 As String
            Get
                Return Texto("Nome1")
            End Get
        End Property
    End Class
End Class
