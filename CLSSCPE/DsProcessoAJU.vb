''' <summary>
''' Carries administrative processes in one twenty-column table keyed by IDProcessoA, which the
''' constructor adds to Tables. The row type exposes every column except IDProcessoA as a read-only
''' property that reads through Texto, Inteiro or Data. It also offers IsDataNull for testing the
''' Data column before it is read.
''' </summary>
Public Class DsProcessoAJU
    Inherits DataSet

    ''' <summary>
    ''' ReadOnly keeps callers from replacing this field with a table that Tables does not hold.
    ''' </summary>
    Public ReadOnly TbProcessoAJU As New TbProcessoAJUDataTable

    Public Sub New()
        Tables.Add(TbProcessoAJU)
    End Sub

    Public Class TbProcessoAJUDataTable
        Inherits TabelaTipada(Of TbProcessoAJURow)
        Public Sub New()
            ' These types fix what the row properties return. IDUsuario, AnoProcPrincipal and
            ' AnoProcJudicial are Integer, Data and DataHora are Date, and every other column is
            ' String, including QtdeVolume, TemProcJudicial and TemAnexo.
            MyBase.New("TbProcessoAJU", "IDProcessoA", GetType(Integer), "IDUsuario", GetType(Integer), "Numero", GetType(String),
                       "Data", GetType(Date), "DataHora", GetType(Date), "QtdeVolume", GetType(String), "Tipo", GetType(String),
                       "NumProcPrincipal", GetType(String), "AnoProcPrincipal", GetType(Integer), "Assunto", GetType(String),
                       "Obs", GetType(String), "Classificacao", GetType(String), "TemProcJudicial", GetType(String),
                       "NumProcJudicial", GetType(String), "AnoProcJudicial", GetType(Integer), "TemAnexo", GetType(String),
                       "NumOrdem", GetType(String), "AssessorResp", GetType(String), "Importado", GetType(String),
                       "ArqInterno", GetType(String))
        End Sub
    End Class

    Public Class TbProcessoAJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
        Public ReadOnly Property IDUsuario As Integer
            Get
                Return Inteiro("IDUsuario")
            End Get
        End Property
        Public ReadOnly Property Numero As String
            Get
                Return Texto("Numero")
            End Get
        End Property
        ''' <summary>
        ''' This is the only null test on the row, so DataHora and the Integer columns have no
        ''' matching check here. Call it before reading Data when a row may have no date.
        ''' </summary>
        Public Function IsDataNull() As Boolean
            Return IsNull("Data")
        End Function
        ''' <summary>
        ''' Shadows hides every base member named Data within this class. From here the helper is
        ''' reachable only as MyBase.Data, and from outside only through a reference typed as
        ''' LinhaTipada.
        ''' </summary>
        Public Shadows ReadOnly Property Data As Date
            Get
                Return MyBase.Data("Data")
            End Get
        End Property
        ''' <summary>
        ''' MyBase is required here too, because an unqualified Data would name the shadowing
        ''' property above, which takes no column argument.
        ''' </summary>
        Public ReadOnly Property DataHora As Date
            Get
                Return MyBase.Data("DataHora")
            End Get
        End Property
        Public ReadOnly Property QtdeVolume As String
            Get
                Return Texto("QtdeVolume")
            End Get
        End Property
        Public ReadOnly Property Tipo As String
            Get
                Return Texto("Tipo")
            End Get
        End Property
        Public ReadOnly Property NumProcPrincipal As String
            Get
                Return Texto("NumProcPrincipal")
            End Get
        End Property
        Public ReadOnly Property AnoProcPrincipal As Integer
            Get
                Return Inteiro("AnoProcPrincipal")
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
        ''' <summary>
        ''' TemProcJudicial and TemAnexo come back as the stored String, with no conversion to
        ''' Boolean.
        ''' </summary>
        Public ReadOnly Property TemProcJudicial As String
            Get
                Return Texto("TemProcJudicial")
            End Get
        End Property
        Public ReadOnly Property NumProcJudicial As String
            Get
                Return Texto("NumProcJudicial")
            End Get
        End Property
        Public ReadOnly Property AnoProcJudicial As Integer
            Get
                Return Inteiro("AnoProcJudicial")
            End Get
        End Property
        Public ReadOnly Property TemAnexo As String
            Get
                Return Texto("TemAnexo")
            End Get
        End Property
        Public ReadOnly Property NumOrdem As String
            Get
                Return Texto("NumOrdem")
            End Get
        End Property
        Public ReadOnly Property AssessorResp As String
            Get
                Return Texto("AssessorResp")
            End Get
        End Property
        Public ReadOnly Property Importado As String
            Get
                Return Texto("Importado")
            End Get
        End Property
        Public ReadOnly Property ArqInterno As String
            Get
                Return Texto("ArqInterno")
            End Get
        End Property
    End Class
End Class
