''' <summary>
''' Serves both kinds of list that Documento produces through one table. ListaTiposDocumentos fills
''' it with IDTipo and Documento, while the per-type and single-document queries fill it with one
''' row per document. The table constructor declares IDTipo, Documento, Numero and Data. The row
''' properties for Assunto, Destinatario, Andamento, Referencia, Recebido and Orgao name columns
''' that only Documento's document queries select.
''' </summary>
Public Class DsDocumento
    Inherits DataSet

    Public ReadOnly TbTipoDocumento As New TbTipoDocumentoDataTable

    Public Sub New()
        Tables.Add(TbTipoDocumento)
    End Sub

    ''' <summary>The document types (IDTipo, Documento) or the documents of a type, with their type.</summary>
    Public Class TbTipoDocumentoDataTable
        Inherits TabelaTipada(Of TbTipoDocumentoRow)
        Public Sub New()
            ' Numero and Data are typed Integer and Date. IDDocumento, Assunto and the other extra
            ' columns of Documento's Colunas are not in this list.
            MyBase.New("TbTipoDocumento", "IDTipo", GetType(Integer), "Documento", GetType(String), "Numero", GetType(Integer),
                       "Data", GetType(Date))
        End Sub
    End Class

    Public Class TbTipoDocumentoRow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
        Public ReadOnly Property Documento As String
            Get
                Return Texto("Documento")
            End Get
        End Property
        Public ReadOnly Property Numero As Integer
            Get
                ' Numero is the per-type sequence number that AdicionaDocumento assigns, read as
                ' an Integer through Inteiro.
                Return Inteiro("Numero")
            End Get
        End Property
        Public ReadOnly Property Data As Date
            Get
                ' MyBase selects the inherited Data helper, which this property of the same name
                ' hides.
                Return MyBase.Data("Data")
            End Get
        End Property
        ''' <summary>
        ''' Assunto and the properties after it read columns that only Documento's document queries
        ''' select. ListaTiposDocumentos selects IDTipo and Documento alone.
        ''' </summary>
        Public ReadOnly Property Assunto As String
            Get
                Return Texto("Assunto")
            End Get
        End Property
        Public ReadOnly Property Destinatario As String
            Get
                Return Texto("Destinatario")
            End Get
        End Property
        Public ReadOnly Property Andamento As String
            Get
                Return Texto("Andamento")
            End Get
        End Property
        Public ReadOnly Property Referencia As String
            Get
                Return Texto("Referencia")
            End Get
        End Property
        Public ReadOnly Property Recebido As String
            Get
                Return Texto("Recebido")
            End Get
        End Property
        Public ReadOnly Property Orgao As String
            Get
                Return Texto("Orgao")
            End Get
        End Property
    End Class
End Class
