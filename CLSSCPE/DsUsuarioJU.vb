''' <summary>
''' Holds users in TbUsuarioJU: personal and contact data, address, profile, secretaria, login and
''' status, all as text except the Integer IDUsuario. The row class gives a read-only property for
''' each column except IDUsuario, each returning its column through the base Texto helper, so what a
''' NULL column yields is decided there. Property names equal column names, so renaming a column in
''' the table constructor means changing its Get too.
''' </summary>
Public Class DsUsuarioJU
    Inherits DataSet

    Public ReadOnly TbUsuarioJU As New TbUsuarioJUDataTable

    Public Sub New()
        Tables.Add(TbUsuarioJU)
    End Sub

    Public Class TbUsuarioJUDataTable
        Inherits TabelaTipada(Of TbUsuarioJURow)
        Public Sub New()
            ' Every column after IDUsuario is String, so CEP, Numero and the phone columns keep
            ' leading zeros and separators as stored, such as a CEP beginning with 0.
            MyBase.New("TbUsuarioJU", "IDUsuario", GetType(Integer), "Nome", GetType(String), "Cargo", GetType(String), "RG", GetType(String),
                       "OAB", GetType(String), "Endereco", GetType(String), "Numero", GetType(String), "Complemento", GetType(String),
                       "CEP", GetType(String), "Bairro", GetType(String), "Cidade", GetType(String), "Celular", GetType(String),
                       "Fone", GetType(String), "FoneRecado", GetType(String), "Email1", GetType(String), "Email2", GetType(String),
                       "Perfil", GetType(String), "Secretaria", GetType(String), "Login", GetType(String), "UsuarioAssessor", GetType(String),
                       "Ativar", GetType(String), "Cartorio", GetType(String))
        End Sub
    End Class

    Public Class TbUsuarioJURow
        Inherits LinhaTipada
        ''' <summary>
        ''' Rows come only from the table, as DataRowBuilder has no public constructor.
        ''' </summary>
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
        Public ReadOnly Property Nome As String
            Get
                Return Texto("Nome")
            End Get
        End Property
        Public ReadOnly Property Cargo As String
            Get
                Return Texto("Cargo")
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
        ''' <summary>
        ''' Email1 and Email2 are read independently; neither is preferred here.
        ''' </summary>
        Public ReadOnly Property Email1 As String
            Get
                Return Texto("Email1")
            End Get
        End Property
        Public ReadOnly Property Email2 As String
            Get
                Return Texto("Email2")
            End Get
        End Property
        ''' <summary>
        ''' Perfil, UsuarioAssessor and Ativar come back as the stored text; compare them as
        ''' strings, as no Boolean or enum conversion is done.
        ''' </summary>
        Public ReadOnly Property Perfil As String
            Get
                Return Texto("Perfil")
            End Get
        End Property
        ''' <summary>
        ''' Secretaria is text, not the IDSecretaria of DsSecretariaJU, so matching a user to a
        ''' secretaria compares names.
        ''' </summary>
        Public ReadOnly Property Secretaria As String
            Get
                Return Texto("Secretaria")
            End Get
        End Property
        ''' <summary>
        ''' Login is text, as is the Login column of DsProducaoAdmin and DsRelatorio2.
        ''' </summary>
        Public ReadOnly Property Login As String
            Get
                Return Texto("Login")
            End Get
        End Property
        Public ReadOnly Property UsuarioAssessor As String
            Get
                Return Texto("UsuarioAssessor")
            End Get
        End Property
        Public ReadOnly Property Ativar As String
            Get
                Return Texto("Ativar")
            End Get
        End Property
        ''' <summary>
        ''' Cartorio is text here, as in DsRelatorio1's Cartorio column.
        ''' </summary>
        Public ReadOnly Property Cartorio As String
            Get
                Return Texto("Cartorio")
            End Get
        End Property
    End Class
End Class
