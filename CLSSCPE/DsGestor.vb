''' <summary>The manager dashboards (NovoRelatGestor, NovoRelatGestor1): one row of totals.</summary>
Public Class DsGestor
    Inherits DataSet

    ''' <summary>
    ''' ReadOnly keeps this field bound to the table created here, which is the same instance the
    ''' constructor adds to Tables.
    ''' </summary>
    Public ReadOnly TbProcesso As New TbProcessoDataTable

    ''' <summary>
    ''' Registering the table makes it reachable through Tables, so DataSet-wide operations such as
    ''' Merge, Clear or WriteXml include it. Without this step, the field would hold a table outside
    ''' the set.
    ''' </summary>
    Public Sub New()
        Tables.Add(TbProcesso)
    End Sub

    Public Class TbProcessoDataTable
        Inherits TabelaTipada(Of TbProcessoRow)
        ''' <summary>
        ''' Declares 23 columns, all Integer, as name/type pairs after the table name. Each name
        ''' must match, letter for letter, the string literal used by the row property of the same
        ''' name below. Otherwise that property would look up a column the table does not have.
        ''' </summary>
        Public Sub New()
            MyBase.New("TbProcesso", "TotalProcessoAdmin", GetType(Integer), "TotalProcessoJudicial", GetType(Integer), "TotalProcessoJudicialSemAdmin", GetType(Integer),
                       "TotalProcessoPrecatorio", GetType(Integer), "TotalCorrespondencia", GetType(Integer), "TotalProcessos", GetType(Integer),
                       "TotalProcessoMais30DiasCartorio", GetType(Integer), "TotalProcessosCartorio", GetType(Integer), "TotalProcessosEspeciais", GetType(Integer),
                       "TotalPublicacao", GetType(Integer), "TotalPublicacaoNaoLida", GetType(Integer), "TotalPublicacaoNaoVinculada", GetType(Integer),
                       "TotalProcessosPendenteRecebimento", GetType(Integer), "TotalProcessosArquivoGeral", GetType(Integer), "TotalProcessosAdminPrincipaisEmAndamentoNaSNIJ", GetType(Integer),
                       "TotalProcessosAdminApensosEmAndamentoNaSNIJ", GetType(Integer), "TotalProcessosAdminPrincipaisEmAndamentoEnviadoOutrasSecretarias", GetType(Integer), "TotalProcessosAdminPrincipaisEnviadosArquivoGeral", GetType(Integer),
                       "TotalProcessosAdminApensosEnviadosArquivoGeral", GetType(Integer), "TotalProcessosJudiciaisPrincipaisEmAndamentoSNIJ", GetType(Integer), "TotalProcessosJudiciaisApensosEmAndamentoOutrasSecretarias", GetType(Integer),
                       "TotalProcessosJudiciaisPrincipaisEnviadosArquivoGeral", GetType(Integer), "TotalProcessosJudiciaisPrincipaisEnviadosOutrasSecretarias", GetType(Integer))
        End Sub
    End Class

    ''' <summary>
    ''' Each of the 23 properties in this class is a read-only Integer taken through Inteiro from
    ''' the column with the same name. The row can therefore be read, but not set, through these
    ''' members.
    ''' </summary>
    Public Class TbProcessoRow
        Inherits LinhaTipada
        ''' <summary>
        ''' Keeps the DataRowBuilder constructor that a DataTable uses when it creates rows, and
        ''' passes the builder straight to LinhaTipada.
        ''' </summary>
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
        ''' <summary>
        ''' The lookup goes by the literal "TotalProcessoAdmin", not by the property name. Renaming
        ''' only the property leaves the lookup intact, but renaming only the column breaks it.
        ''' </summary>
        Public ReadOnly Property TotalProcessoAdmin As Integer
            Get
                Return Inteiro("TotalProcessoAdmin")
            End Get
        End Property
        Public ReadOnly Property TotalProcessoJudicial As Integer
            Get
                Return Inteiro("TotalProcessoJudicial")
            End Get
        End Property
        ''' <summary>
        ''' TotalProcessoJudicialSemAdmin is a stored column read as is. Nothing here computes it
        ''' from TotalProcessoJudicial or TotalProcessoAdmin.
        ''' </summary>
        Public ReadOnly Property TotalProcessoJudicialSemAdmin As Integer
            Get
                Return Inteiro("TotalProcessoJudicialSemAdmin")
            End Get
        End Property
        Public ReadOnly Property TotalProcessoPrecatorio As Integer
            Get
                Return Inteiro("TotalProcessoPrecatorio")
            End Get
        End Property
        Public ReadOnly Property TotalCorrespondencia As Integer
            Get
                Return Inteiro("TotalCorrespondencia")
            End Get
        End Property
        ''' <summary>
        ''' TotalProcessos is likewise read from its own column, not summed from the other totals in
        ''' the row.
        ''' </summary>
        Public ReadOnly Property TotalProcessos As Integer
            Get
                Return Inteiro("TotalProcessos")
            End Get
        End Property
        Public ReadOnly Property TotalProcessoMais30DiasCartorio As Integer
            Get
                Return Inteiro("TotalProcessoMais30DiasCartorio")
            End Get
        End Property
        Public ReadOnly Property TotalProcessosCartorio As Integer
            Get
                Return Inteiro("TotalProcessosCartorio")
            End Get
        End Property
        Public ReadOnly Property TotalProcessosEspeciais As Integer
            Get
                Return Inteiro("TotalProcessosEspeciais")
            End Get
        End Property
        ''' <summary>
        ''' The three publication totals sit in three separate columns, and each is read
        ''' independently of the others.
        ''' </summary>
        Public ReadOnly Property TotalPublicacao As Integer
            Get
                Return Inteiro("TotalPublicacao")
            End Get
        End Property
        Public ReadOnly Property TotalPublicacaoNaoLida As Integer
            Get
                Return Inteiro("TotalPublicacaoNaoLida")
            End Get
        End Property
        Public ReadOnly Property TotalPublicacaoNaoVinculada As Integer
            Get
                Return Inteiro("TotalPublicacaoNaoVinculada")
            End Get
        End Property
        Public ReadOnly Property TotalProcessosPendenteRecebimento As Integer
            Get
                Return Inteiro("TotalProcessosPendenteRecebimento")
            End Get
        End Property
        Public ReadOnly Property TotalProcessosArquivoGeral As Integer
            Get
                Return Inteiro("TotalProcessosArquivoGeral")
            End Get
        End Property
        ''' <summary>
        ''' From here on, the column names split the totals by Admin or Judiciais, by Principais or
        ''' Apensos, and by destination. Each is still a plain column read. Adding another split
        ''' therefore means adding a name/type pair to the table constructor and a matching property
        ''' here.
        ''' </summary>
        Public ReadOnly Property TotalProcessosAdminPrincipaisEmAndamentoNaSNIJ As Integer
            Get
                Return Inteiro("TotalProcessosAdminPrincipaisEmAndamentoNaSNIJ")
            End Get
        End Property
        Public ReadOnly Property TotalProcessosAdminApensosEmAndamentoNaSNIJ As Integer
            Get
                Return Inteiro("TotalProcessosAdminApensosEmAndamentoNaSNIJ")
            End Get
        End Property
        Public ReadOnly Property TotalProcessosAdminPrincipaisEmAndamentoEnviadoOutrasSecretarias As Integer
            Get
                Return Inteiro("TotalProcessosAdminPrincipaisEmAndamentoEnviadoOutrasSecretarias")
            End Get
        End Property
        Public ReadOnly Property TotalProcessosAdminPrincipaisEnviadosArquivoGeral As Integer
            Get
                Return Inteiro("TotalProcessosAdminPrincipaisEnviadosArquivoGeral")
            End Get
        End Property
        Public ReadOnly Property TotalProcessosAdminApensosEnviadosArquivoGeral As Integer
            Get
                Return Inteiro("TotalProcessosAdminApensosEnviadosArquivoGeral")
            End Get
        End Property
        Public ReadOnly Property TotalProcessosJudiciaisPrincipaisEmAndamentoSNIJ As Integer
            Get
                Return Inteiro("TotalProcessosJudiciaisPrincipaisEmAndamentoSNIJ")
            End Get
        End Property
        Public ReadOnly Property TotalProcessosJudiciaisApensosEmAndamentoOutrasSecretarias As Integer
            Get
                Return Inteiro("TotalProcessosJudiciaisApensosEmAndamentoOutrasSecretarias")
            End Get
        End Property
        Public ReadOnly Property TotalProcessosJudiciaisPrincipaisEnviadosArquivoGeral As Integer
            Get
                Return Inteiro("TotalProcessosJudiciaisPrincipaisEnviadosArquivoGeral")
            End Get
        End Property
        Public ReadOnly Property TotalProcessosJudiciaisPrincipaisEnviadosOutrasSecretarias As Integer
            Get
                Return Inteiro("TotalProcessosJudiciaisPrincipaisEnviadosOutrasSecretarias")
            End Get
        End Property
    End Class
End Class
