''' <summary>
''' Carries judicial processes in one table of thirty-one columns keyed by IDProcessoJ, added to
''' Tables when the DataSet is built. The row type reads every column except IDProcessoJ and
''' IDPrefeitura through Texto, Inteiro, Data or the base Numero helper. It offers null tests for
''' DataDistribuicao and Setor only.
''' </summary>
Public Class DsProcessoJJU
    Inherits DataSet

    ''' <summary>
    ''' ReadOnly ties this field to the one table instance that the constructor registers.
    ''' </summary>
    Public ReadOnly TbProcessoJJU As New TbProcessoJJUDataTable

    Public Sub New()
        Tables.Add(TbProcessoJJU)
    End Sub

    Public Class TbProcessoJJUDataTable
        Inherits TabelaTipada(Of TbProcessoJJURow)
        Public Sub New()
            ' ValorCausa is the only Decimal column. The Integer columns are the four IDs and the
            ' four Ano columns. DataDistribuicao is Date, and everything else is String.
            MyBase.New("TbProcessoJJU", "IDProcessoJ", GetType(Integer), "IDPrefeitura", GetType(Integer), "IDUsuario", GetType(Integer),
                       "Numero", GetType(String), "DataDistribuicao", GetType(Date), "QtdeVolume", GetType(String),
                       "TipoProcesso", GetType(String), "NumProcessoOrigem", GetType(String), "AnoProcessoOrigem", GetType(Integer),
                       "NumOrdem", GetType(String), "AnoOrdem", GetType(Integer), "NomeForum", GetType(String),
                       "CartorioVara", GetType(String), "Assunto", GetType(String), "Obs", GetType(String),
                       "Classificacao", GetType(String), "TemProcAdmin", GetType(String), "NumProcAdmin", GetType(String),
                       "AnoProcAdmin", GetType(Integer), "ValorCausa", GetType(Decimal), "TemAnexos", GetType(String),
                       "PrefeituraComo", GetType(String), "NossoNumero", GetType(String), "AnoNovoNumero", GetType(Integer),
                       "IDOrigem", GetType(Integer), "Setor", GetType(String), "Rito", GetType(String),
                       "Classificacao1", GetType(String), "Arquivado", GetType(String), "Importado", GetType(String),
                       "Assessor", GetType(String))
        End Sub
    End Class

    ''' <summary>
    ''' Each property reads by a literal column name. A column renamed in the table constructor must
    ''' also be renamed in its property's string, because nothing links the two at compile time.
    ''' </summary>
    Public Class TbProcessoJJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
        Public ReadOnly Property IDUsuario As Integer
            Get
                Return Inteiro("IDUsuario")
            End Get
        End Property
        ''' <summary>
        ''' This String property hides LinhaTipada's Numero helper by name throughout the class;
        ''' ValorCausa depends on that.
        ''' </summary>
        Public ReadOnly Property Numero As String
            Get
                Return Texto("Numero")
            End Get
        End Property
        ''' <summary>
        ''' One of the row's two null tests, the other being IsSetorNull. Check it before reading
        ''' DataDistribuicao when a process may have no distribution date.
        ''' </summary>
        Public Function IsDataDistribuicaoNull() As Boolean
            Return IsNull("DataDistribuicao")
        End Function
        ''' <summary>
        ''' The property name differs from the helper name, so the unqualified Data call reaches the
        ''' base helper, unlike DsProcessoAJU, whose Data property must use MyBase.
        ''' </summary>
        Public ReadOnly Property DataDistribuicao As Date
            Get
                Return Data("DataDistribuicao")
            End Get
        End Property
        Public ReadOnly Property QtdeVolume As String
            Get
                Return Texto("QtdeVolume")
            End Get
        End Property
        Public ReadOnly Property TipoProcesso As String
            Get
                Return Texto("TipoProcesso")
            End Get
        End Property
        Public ReadOnly Property NumProcessoOrigem As String
            Get
                Return Texto("NumProcessoOrigem")
            End Get
        End Property
        Public ReadOnly Property AnoProcessoOrigem As Integer
            Get
                Return Inteiro("AnoProcessoOrigem")
            End Get
        End Property
        Public ReadOnly Property NumOrdem As String
            Get
                Return Texto("NumOrdem")
            End Get
        End Property
        Public ReadOnly Property AnoOrdem As Integer
            Get
                Return Inteiro("AnoOrdem")
            End Get
        End Property
        Public ReadOnly Property NomeForum As String
            Get
                Return Texto("NomeForum")
            End Get
        End Property
        Public ReadOnly Property CartorioVara As String
            Get
                Return Texto("CartorioVara")
            End Get
        End Property
        Public ReadOnly Property Assunto As String
            Get
                Return Texto("Assunto")
            End Get
        End Property
        Public ReadOnly Property Obs As String
            Get
                Return Texto("Obs")
            End Get
        End Property
        Public ReadOnly Property Classificacao As String
            Get
                Return Texto("Classificacao")
            End Get
        End Property
        Public ReadOnly Property TemProcAdmin As String
            Get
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
        Public ReadOnly Property ValorCausa As Decimal
            Get
                ' MyBase is required: inside this class, Numero names the String property above,
                ' so Numero("ValorCausa") would bind to that property rather than to the helper.
                ' The helper's result is returned as Decimal, matching the column type.
                Return MyBase.Numero("ValorCausa")
            End Get
        End Property
        Public ReadOnly Property TemAnexos As String
            Get
                Return Texto("TemAnexos")
            End Get
        End Property
        Public ReadOnly Property PrefeituraComo As String
            Get
                Return Texto("PrefeituraComo")
            End Get
        End Property
        Public ReadOnly Property NossoNumero As String
            Get
                Return Texto("NossoNumero")
            End Get
        End Property
        ''' <summary>
        ''' AnoNovoNumero is read as Integer through Inteiro, separately from the String
        ''' NossoNumero.
        ''' </summary>
        Public ReadOnly Property AnoNovoNumero As Integer
            Get
                Return Inteiro("AnoNovoNumero")
            End Get
        End Property
        Public ReadOnly Property IDOrigem As Integer
            Get
                Return Inteiro("IDOrigem")
            End Get
        End Property
        ''' <summary>
        ''' Tells whether Setor holds DBNull before its text is used. Setor is the only String
        ''' column on this row with such a test.
        ''' </summary>
        Public Function IsSetorNull() As Boolean
            Return IsNull("Setor")
        End Function
        Public ReadOnly Property Setor As String
            Get
                Return Texto("Setor")
            End Get
        End Property
        Public ReadOnly Property Rito As String
            Get
                Return Texto("Rito")
            End Get
        End Property
        ''' <summary>
        ''' Classificacao1 is its own column and is read independently of Classificacao.
        ''' </summary>
        Public ReadOnly Property Classificacao1 As String
            Get
                Return Texto("Classificacao1")
            End Get
        End Property
        ''' <summary>
        ''' Arquivado and Importado come back as the stored String, with no conversion to Boolean
        ''' here.
        ''' </summary>
        Public ReadOnly Property Arquivado As String
            Get
                Return Texto("Arquivado")
            End Get
        End Property
        Public ReadOnly Property Importado As String
            Get
                Return Texto("Importado")
            End Get
        End Property
        Public ReadOnly Property Assessor As String
            Get
                Return Texto("Assessor")
            End Get
        End Property
    End Class
End Class
