''' <summary>
''' Carries parties in one table keyed by IDParte, with identity, address, contact and free-form
''' columns. The constructor adds the table to Tables. Every other column is String and has a
''' read-only row property that reads it through Texto under the same name. IDParte, the only
''' Integer column, has no property.
''' </summary>
Public Class DsParteJU
    Inherits DataSet

    Public ReadOnly TbParteJU As New TbParteJUDataTable

    Public Sub New()
        Tables.Add(TbParteJU)
    End Sub

    Public Class TbParteJUDataTable
        Inherits TabelaTipada(Of TbParteJURow)
        Public Sub New()
            ' Twenty-one name/type pairs. RG, CPF, CEP and the phone columns are typed String, so
            ' their text, including leading zeros and punctuation, is kept as stored rather than
            ' converted to a number.
            MyBase.New("TbParteJU", "IDParte", GetType(Integer), "TipoPessoa", GetType(String), "Nome", GetType(String),
                       "NomeContato", GetType(String), "RG", GetType(String), "CPF", GetType(String),
                       "Endereco", GetType(String), "Numero", GetType(String), "Complemento", GetType(String),
                       "CEP", GetType(String), "Bairro", GetType(String), "Cidade", GetType(String), "Estado", GetType(String),
                       "Celular", GetType(String), "Fone", GetType(String), "FoneRecado", GetType(String),
                       "Email", GetType(String), "Obs", GetType(String), "Permite", GetType(String),
                       "Extra1", GetType(String), "Extra2", GetType(String))
        End Sub
    End Class

    Public Class TbParteJURow
        Inherits LinhaTipada
        ''' <summary>
        ''' Keeps the DataRowBuilder signature that a DataTable needs in order to create rows of
        ''' this type.
        ''' </summary>
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
        ''' <summary>
        ''' Returns the stored text as it is. No set of allowed values is enforced in this class.
        ''' </summary>
        Public ReadOnly Property TipoPessoa As String
            Get
                Return Texto("TipoPessoa")
            End Get
        End Property
        Public ReadOnly Property Nome As String
            Get
                Return Texto("Nome")
            End Get
        End Property
        Public ReadOnly Property NomeContato As String
            Get
                Return Texto("NomeContato")
            End Get
        End Property
        Public ReadOnly Property RG As String
            Get
                Return Texto("RG")
            End Get
        End Property
        Public ReadOnly Property CPF As String
            Get
                Return Texto("CPF")
            End Get
        End Property
        Public ReadOnly Property Endereco As String
            Get
                Return Texto("Endereco")
            End Get
        End Property
        ''' <summary>
        ''' Declaring a property named Numero hides LinhaTipada's Numero helper by name throughout
        ''' this class. Any numeric column added later must therefore be read with MyBase.Numero, as
        ''' DsProcessoJJU does for ValorCausa.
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
        Public ReadOnly Property Obs As String
            Get
                Return Texto("Obs")
            End Get
        End Property
        ''' <summary>
        ''' Permite is a String column, and no conversion to Boolean happens here.
        ''' </summary>
        Public ReadOnly Property Permite As String
            Get
                Return Texto("Permite")
            End Get
        End Property
        ''' <summary>
        ''' Extra1 and Extra2 are read like any other String column, with no rule attached in this
        ''' class.
        ''' </summary>
        Public ReadOnly Property Extra1 As String
            Get
                Return Texto("Extra1")
            End Get
        End Property
        Public ReadOnly Property Extra2 As String
            Get
                Return Texto("Extra2")
            End Get
        End Property
    End Class
End Class
