''' <summary>
''' Wraps one lookup table, TbForumJU, with an Integer IDForum and a String NomeForum, in a DataSet.
''' The constructor registers it in Tables, and its rows declare no properties of their own.
''' </summary>
Public Class DsForumJU
    Inherits DataSet

    Public ReadOnly TbForumJU As New TbForumJUDataTable

    Public Sub New()
        Tables.Add(TbForumJU)
    End Sub

    Public Class TbForumJUDataTable
        Inherits TabelaTipada(Of TbForumJURow)
        Public Sub New()
            MyBase.New("TbForumJU", "IDForum", GetType(Integer), "NomeForum", GetType(String))
        End Sub
    End Class

    Public Class TbForumJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class
End Class
