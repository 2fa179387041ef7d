''' <summary>
''' Lists ritos in TbRito, pairing an Integer IDRito with its Rito text. The constructor adds the
''' table to Tables, and the row's only typed property returns Rito through the base Texto helper.
''' </summary>
Public Class DsRito
    Inherits DataSet

    Public ReadOnly TbRito As New TbRitoDataTable

    Public Sub New()
        Tables.Add(TbRito)
    End Sub

    Public Class TbRitoDataTable
        Inherits TabelaTipada(Of TbRitoRow)
        Public Sub New()
            MyBase.New("TbRito", "IDRito", GetType(Integer), "Rito", GetType(String))
        End Sub
    End Class

    Public Class TbRitoRow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
        Public ReadOnly Property Rito As String
            Get
                Return Texto("Rito")
            End Get
        End Property
    End Class
End Class
