''' <summary>
''' Holds agenda entries in TbAgendaJU: a DataHora date plus three text fields, each read through a
''' typed row property.
''' </summary>
Public Class DsAgendaJU
    Inherits DataSet

    Public ReadOnly TbAgendaJU As New TbAgendaJUDataTable

    Public Sub New()
        Tables.Add(TbAgendaJU)
    End Sub

    Public Class TbAgendaJUDataTable
        Inherits TabelaTipada(Of TbAgendaJURow)
        Public Sub New()
            ' IDAgenda is declared but has no row property. DataHora is a Date column, so it holds
            ' the time of day as well as the day.
            MyBase.New("TbAgendaJU", "IDAgenda", GetType(Integer), "DataHora", GetType(Date), "Assunto", GetType(String),
                       "Referencia", GetType(String), "Providencia", GetType(String))
        End Sub
    End Class

    Public Class TbAgendaJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
        Public ReadOnly Property DataHora As Date
            Get
                ' Reads the column through the Data helper and returns a Date, with no formatting
                ' applied here.
                Return Data("DataHora")
            End Get
        End Property
        Public ReadOnly Property Assunto As String
            Get
                Return Texto("Assunto")
            End Get
        End Property
        Public ReadOnly Property Referencia As String
            Get
                Return Texto("Referencia")
            End Get
        End Property
        Public ReadOnly Property Providencia As String
            Get
                Return Texto("Providencia")
            End Get
        End Property
    End Class
End Class
