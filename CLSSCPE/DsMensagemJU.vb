''' <summary>
''' Carries messages in one seven-column table that is added to Tables when the DataSet is built.
''' The rows give typed read access to five columns: DataEnvio as a Date through Data, and the
''' sender, recipient, subject and body as strings through Texto. IDMensagem and Status have no
''' property.
''' </summary>
Public Class DsMensagemJU
    Inherits DataSet

    Public ReadOnly TbMensagemJU As New TbMensagemJUDataTable

    Public Sub New()
        Tables.Add(TbMensagemJU)
    End Sub

    ''' <summary>Messages with the names of their sender and recipient.</summary>
    Public Class TbMensagemJUDataTable
        Inherits TabelaTipada(Of TbMensagemJURow)
        Public Sub New()
            MyBase.New("TbMensagemJU", "IDMensagem", GetType(Integer), "DataEnvio", GetType(Date), "Remetente", GetType(String),
                       "Destinatario", GetType(String), "Assunto", GetType(String), "Status", GetType(String), "Mensagem", GetType(String))
        End Sub
    End Class

    Public Class TbMensagemJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
        ''' <summary>
        ''' The property name differs from the base Data helper, so the unqualified Data call here
        ''' reaches that helper directly. A property named Data would need Shadows and MyBase
        ''' instead.
        ''' </summary>
        Public ReadOnly Property DataEnvio As Date
            Get
                Return Data("DataEnvio")
            End Get
        End Property
        Public ReadOnly Property Remetente As String
            Get
                Return Texto("Remetente")
            End Get
        End Property
        Public ReadOnly Property Destinatario As String
            Get
                Return Texto("Destinatario")
            End Get
        End Property
        Public ReadOnly Property Assunto As String
            Get
                Return Texto("Assunto")
            End Get
        End Property
        Public ReadOnly Property Mensagem As String
            Get
                Return Texto("Mensagem")
            End Get
        End Property
    End Class
End Class
