''' <summary>
''' Holds requests in TbSolicitacaoJU. Each has a Motivo, the current prazo as both an Integer day
''' count and a Date, the new prazo in the same two forms, and the IDProcessoA it belongs to. The
''' row class reads each of these through a read-only typed property backed by the base Texto,
''' Inteiro and Data helpers; only IDSolicitacao has no property. Days and date of each prazo are
''' separate columns read independently, so nothing here keeps DiasNovoPrazo and DataNovoPrazo
''' consistent with each other.
''' </summary>
Public Class DsSolicitacaoJU
    Inherits DataSet

    Public ReadOnly TbSolicitacaoJU As New TbSolicitacaoJUDataTable

    Public Sub New()
        Tables.Add(TbSolicitacaoJU)
    End Sub

    Public Class TbSolicitacaoJUDataTable
        Inherits TabelaTipada(Of TbSolicitacaoJURow)
        Public Sub New()
            MyBase.New("TbSolicitacaoJU", "IDSolicitacao", GetType(Integer), "Motivo", GetType(String), "DiasPrazoAtual", GetType(Integer),
                       "DataPrazoAtual", GetType(Date), "DiasNovoPrazo", GetType(Integer), "DataNovoPrazo", GetType(Date), "IDProcessoA", GetType(Integer))
        End Sub
    End Class

    Public Class TbSolicitacaoJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
        Public ReadOnly Property Motivo As String
            Get
                Return Texto("Motivo")
            End Get
        End Property
        Public ReadOnly Property DiasPrazoAtual As Integer
            Get
                Return Inteiro("DiasPrazoAtual")
            End Get
        End Property
        Public ReadOnly Property DataPrazoAtual As Date
            Get
                Return Data("DataPrazoAtual")
            End Get
        End Property
        Public ReadOnly Property DiasNovoPrazo As Integer
            Get
                Return Inteiro("DiasNovoPrazo")
            End Get
        End Property
        Public ReadOnly Property DataNovoPrazo As Date
            Get
                Return Data("DataNovoPrazo")
            End Get
        End Property
        Public ReadOnly Property IDProcessoA As Integer
            Get
                Return Inteiro("IDProcessoA")
            End Get
        End Property
    End Class
End Class
