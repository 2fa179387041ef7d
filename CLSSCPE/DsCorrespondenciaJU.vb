''' <summary>
''' Carries correspondence records in TbCorrespondenciaJU: Remetente, Especie, Numero, two dates,
''' Assunto, the administrative and judicial case fields, Autor, Destinatario, DocInterno and
''' Andamento. The table constructor declares sixteen columns as name and type pairs. The row class
''' maps fourteen of them, every column but IDCorrespondencia and Remetente, to read-only
''' properties. These read through the Texto, Inteiro and Data helpers according to each column's
''' declared type.
''' </summary>
Public Class DsCorrespondenciaJU
    Inherits DataSet

    Public ReadOnly TbCorrespondenciaJU As New TbCorrespondenciaJUDataTable

    Public Sub New()
        Tables.Add(TbCorrespondenciaJU)
    End Sub

    Public Class TbCorrespondenciaJUDataTable
        Inherits TabelaTipada(Of TbCorrespondenciaJURow)
        Public Sub New()
            ' A row carries both the numeric IDRemetente and the Remetente text, but only
            ' IDRemetente gets a property. Numero is text here, while AnoProcAdmin is an Integer.
            MyBase.New("TbCorrespondenciaJU", "IDCorrespondencia", GetType(Integer), "IDRemetente", GetType(Integer), "Remetente", GetType(String),
                       "Especie", GetType(String), "Numero", GetType(String), "Data", GetType(Date), "DataRecebimento", GetType(Date),
                       "Assunto", GetType(String), "TemProcAdmin", GetType(String), "NumProcAdmin", GetType(String), "AnoProcAdmin", GetType(Integer),
                       "Autor", GetType(String), "Destinatario", GetType(String), "DocInterno", GetType(String), "Andamento", GetType(String),
                       "NumProcJudicial", GetType(String))
        End Sub
    End Class

    Public Class TbCorrespondenciaJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
        Public ReadOnly Property IDRemetente As Integer
            Get
                ' IDRemetente and AnoProcAdmin are the only Integer columns with properties, and
                ' both go through Inteiro.
                Return Inteiro("IDRemetente")
            End Get
        End Property
        Public ReadOnly Property Especie As String
            Get
                Return Texto("Especie")
            End Get
        End Property
        Public ReadOnly Property Numero As String
            Get
                Return Texto("Numero")
            End Get
        End Property
        Public ReadOnly Property Data As Date
            Get
                ' MyBase is needed because this property's name hides the inherited Data helper; a
                ' bare Data(...) would bind to the property itself.
                Return MyBase.Data("Data")
            End Get
        End Property
        Public ReadOnly Property DataRecebimento As Date
            Get
                Return MyBase.Data("DataRecebimento")
            End Get
        End Property
        Public ReadOnly Property Assunto As String
            Get
                Return Texto("Assunto")
            End Get
        End Property
        Public ReadOnly Property TemProcAdmin As String
            Get
                ' TemProcAdmin is plain text. Nothing in this class ties NumProcAdmin or
                ' AnoProcAdmin to its value, so each is read independently.
                Return Texto("TemProcAdmin")
            End Get
        End Property
        Public ReadOnly Property NumProcAdmin As String
            Get
                Return Texto("NumProcAdmin")
            End Get
        End Property
        Public ReadOnly Property AnoProcAdmin As Integer
            Get
                Return Inteiro("AnoProcAdmin")
            End Get
        End Property
        Public ReadOnly Property Autor As String
            Get
                Return Texto("Autor")
            End Get
        End Property
        Public ReadOnly Property Destinatario As String
            Get
                Return Texto("Destinatario")
            End Get
        End Property
        Public ReadOnly Property DocInterno As String
            Get
                Return Texto("DocInterno")
            End Get
        End Property
        Public ReadOnly Property Andamento As String
            Get
                Return Texto("Andamento")
            End Get
        End Property
        Public ReadOnly Property NumProcJudicial As String
            Get
                ' NumProcJudicial is text, like NumProcAdmin, so any separators in the stored
                ' number are kept.
                Return Texto("NumProcJudicial")
            End Get
        End Property
    End Class
End Class
