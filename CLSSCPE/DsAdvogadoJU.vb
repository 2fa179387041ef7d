''' <summary>
''' Carries lawyer records in one typed table, TbAdvogadoJU, which the constructor adds to Tables.
''' The table constructor passes the table name followed by a name and a type for each column. The
''' row class exposes every column except IDAdvogado as a read-only String property, each reading
''' its column through the Texto helper by name.
''' </summary>
Public Class DsAdvogadoJU
    Inherits DataSet

    Public ReadOnly TbAdvogadoJU As New TbAdvogadoJUDataTable

    Public Sub New()
        Tables.Add(TbAdvogadoJU)
    End Sub

    Public Class TbAdvogadoJUDataTable
        Inherits TabelaTipada(Of TbAdvogadoJURow)
        Public Sub New()
            ' Every column except IDAdvogado is String. CPF, RG, CEP, Numero and the phone columns
            ' therefore keep whatever characters were stored, leading zeros and punctuation
            ' included. Each name must stay directly followed by its type.
            MyBase.New("TbAdvogadoJU", "IDAdvogado", GetType(Integer), "Nome", GetType(String), "CPF", GetType(String),
                       "RG", GetType(String), "OAB", GetType(String), "Endereco", GetType(String), "Numero", GetType(String),
                       "Complemento", GetType(String), "CEP", GetType(String), "Bairro", GetType(String),
                       "Cidade", GetType(String), "Estado", GetType(String), "Celular", GetType(String), "Fone", GetType(String),
                       "FoneRecado", GetType(String), "Email", GetType(String), "AdvogadoPrefeitura", GetType(String))
        End Sub
    End Class

    Public Class TbAdvogadoJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
        Public ReadOnly Property Nome As String
            Get
                ' The name passed to Texto must match the name declared in the table constructor
                ' exactly, so a rename has to be made in both places together.
                Return Texto("Nome")
            End Get
        End Property
        Public ReadOnly Property CPF As String
            Get
                Return Texto("CPF")
            End Get
        End Property
        Public ReadOnly Property RG As String
            Get
                Return Texto("RG")
            End Get
        End Property
        Public ReadOnly Property OAB As String
            Get
                Return Texto("OAB")
            End Get
        End Property
        Public ReadOnly Property Endereco As String
            Get
                Return Texto("Endereco")
            End Get
        End Property
        ''' <summary>
        ''' Numero is a String column here, unlike the Integer Numero of DsDocumento, so it is
        ''' returned as stored.
        ''' </summary>
        Public ReadOnly Property Numero As String
            Get
                Return Texto("Numero")
            End Get
        End Property
        Public ReadOnly Property Complemento As String
            Get
                Return Texto("Complemento")
            End Get
        End Property
        Public ReadOnly Property CEP As String
            Get
                Return Texto("CEP")
            End Get
        End Property
        Public ReadOnly Property Bairro As String
            Get
                Return Texto("Bairro")
            End Get
        End Property
        Public ReadOnly Property Cidade As String
            Get
                Return Texto("Cidade")
            End Get
        End Property
        Public ReadOnly Property Estado As String
            Get
                Return Texto("Estado")
            End Get
        End Property
        Public ReadOnly Property Celular As String
            Get
                Return Texto("Celular")
            End Get
        End Property
        Public ReadOnly Property Fone As String
            Get
                Return Texto("Fone")
            End Get
        End Property
        Public ReadOnly Property FoneRecado As String
            Get
                Return Texto("FoneRecado")
            End Get
        End Property
        Public ReadOnly Property Email As String
            Get
                Return Texto("Email")
            End Get
        End Property
        ''' <summary>
        ''' AdvogadoPrefeitura is declared String, not Boolean, so whatever marker it holds reaches
        ''' callers as text.
        ''' </summary>
        Public ReadOnly Property AdvogadoPrefeitura As String
            Get
                Return Texto("AdvogadoPrefeitura")
            End Get
        End Property
    End Class
End Class
