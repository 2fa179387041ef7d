''' <summary>
''' Carries the phases of judicial processes in one table keyed by IDFase, with IDProcessoJ tying
''' each phase to its process. The constructor registers the seven-column table in Tables. The rows
''' give typed read access only to Andamento, through Texto, and PrazoDias, through Inteiro; the
''' other columns have no property here.
''' </summary>
Public Class DsFasesJU
    Inherits DataSet

    Public ReadOnly TbFasesJU As New TbFasesJUDataTable

    Public Sub New()
        Tables.Add(TbFasesJU)
    End Sub

    Public Class TbFasesJUDataTable
        Inherits TabelaTipada(Of TbFasesJURow)
        Public Sub New()
            ' PrazoDias (Integer) and PrazoData (Date) are separate stored columns; nothing here
            ' derives one from the other or from DataHoraEnvio.
            MyBase.New("TbFasesJU", "IDFase", GetType(Integer), "IDProcessoJ", GetType(Integer), "DataHoraEnvio", GetType(Date),
                       "Andamento", GetType(String), "PrazoDias", GetType(Integer), "PrazoData", GetType(Date), "ExpAviso", GetType(String))
        End Sub
    End Class

    Public Class TbFasesJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
        Public ReadOnly Property Andamento As String
            Get
                Return Texto("Andamento")
            End Get
        End Property
        Public ReadOnly Property PrazoDias As Integer
            Get
                Return Inteiro("PrazoDias")
            End Get
        End Property
    End Class
End Class
