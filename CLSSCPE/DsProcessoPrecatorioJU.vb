''' <summary>
''' Holds precatório records in one table, TbPrecatorioJU, which the constructor registers in the
''' DataSet's Tables. Each row gets a read-only typed property for every column after IDPrecatorio.
''' Each property reads its column by name through a LinhaTipada helper that matches its type: Texto
''' for text, Inteiro for Integer, Data for Date, and Numero, converted to Double, for the three
''' money values. Property names equal the column names declared in the table constructor, so
''' renaming a column means changing both the name/type list and the matching Get. No property has a
''' setter, so values are written by other means.
''' </summary>
Public Class DsProcessoPrecatorioJU
    Inherits DataSet

    Public ReadOnly TbPrecatorioJU As New TbPrecatorioJUDataTable

    Public Sub New()
        Tables.Add(TbPrecatorioJU)
    End Sub

    Public Class TbPrecatorioJUDataTable
        Inherits TabelaTipada(Of TbPrecatorioJURow)
        Public Sub New()
            ' The name/type pairs fix each column's type. The process numbers (NumOrdem,
            ' NumExecucao, NumProcJudicial, NumOrdemProcJudicial, NumProcAdmin) are String, each
            ' beside an Integer year, so a number keeps its own formatting. Quitado is String, not
            ' Boolean.
            MyBase.New("TbPrecatorioJU", "IDPrecatorio", GetType(Integer), "IDUsuario", GetType(Integer), "DataHora", GetType(Date), "NumOrdem", GetType(String),
                       "Natureza", GetType(String), "NumOrdemTribunal", GetType(String), "AnoOrdemTribunal", GetType(Integer), "NumExecucao", GetType(String),
                       "AnoExecucao", GetType(Integer), "NumProcJudicial", GetType(String), "AnoProcJudicial", GetType(Integer), "NumOrdemProcJudicial", GetType(String),
                       "AnoOrdemProcJudicial", GetType(Integer), "NumProcAdmin", GetType(String), "AnoProcAdmin", GetType(Integer), "Obs", GetType(String),
                       "ValorCondenacao", GetType(Double), "ValorRequisitado", GetType(Double), "ValorDevidoAtualizado", GetType(Double), "DataValorAtualizado", GetType(Date),
                       "Assunto", GetType(String), "TipoMoedaCond", GetType(String), "TipoMoedaReq", GetType(String), "TipoMoedaDev", GetType(String),
                       "Quitado", GetType(String))
        End Sub
    End Class

    Public Class TbPrecatorioJURow
        Inherits LinhaTipada
        ''' <summary>
        ''' DataRowBuilder has no public constructor, so rows of this type are only created by their
        ''' table, never with New elsewhere.
        ''' </summary>
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
        ''' <summary>
        ''' Each Get names its column as a string, so a name that no longer matches the
        ''' constructor's list is not caught at compile time.
        ''' </summary>
        Public ReadOnly Property IDUsuario As Integer
            Get
                Return Inteiro("IDUsuario")
            End Get
        End Property
        Public ReadOnly Property DataHora As Date
            Get
                Return Data("DataHora")
            End Get
        End Property
        Public ReadOnly Property NumOrdem As String
            Get
                Return Texto("NumOrdem")
            End Get
        End Property
        Public ReadOnly Property Natureza As String
            Get
                Return Texto("Natureza")
            End Get
        End Property
        Public ReadOnly Property NumOrdemTribunal As String
            Get
                Return Texto("NumOrdemTribunal")
            End Get
        End Property
        Public ReadOnly Property AnoOrdemTribunal As Integer
            Get
                Return Inteiro("AnoOrdemTribunal")
            End Get
        End Property
        Public ReadOnly Property NumExecucao As String
            Get
                Return Texto("NumExecucao")
            End Get
        End Property
        Public ReadOnly Property AnoExecucao As Integer
            Get
                Return Inteiro("AnoExecucao")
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
        Public ReadOnly Property NumOrdemProcJudicial As String
            Get
                Return Texto("NumOrdemProcJudicial")
            End Get
        End Property
        Public ReadOnly Property AnoOrdemProcJudicial As Integer
            Get
                Return Inteiro("AnoOrdemProcJudicial")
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
        Public ReadOnly Property Obs As String
            Get
                Return Texto("Obs")
            End Get
        End Property
        Public ReadOnly Property ValorCondenacao As Double
            Get
                Return Convert.ToDouble(Numero("ValorCondenacao"))
            End Get
        End Property
        Public ReadOnly Property ValorRequisitado As Double
            Get
                Return Convert.ToDouble(Numero("ValorRequisitado"))
            End Get
        End Property
        Public ReadOnly Property ValorDevidoAtualizado As Double
            Get
                Return Convert.ToDouble(Numero("ValorDevidoAtualizado"))
            End Get
        End Property
        Public ReadOnly Property DataValorAtualizado As Date
            Get
                Return Data("DataValorAtualizado")
            End Get
        End Property
        Public ReadOnly Property Assunto As String
            Get
                Return Texto("Assunto")
            End Get
        End Property
        ''' <summary>
        ''' TipoMoedaCond, TipoMoedaReq and TipoMoedaDev are text columns whose suffixes match
        ''' ValorCondenacao, ValorRequisitado and ValorDevidoAtualizado; the Double amounts carry no
        ''' currency themselves.
        ''' </summary>
        Public ReadOnly Property TipoMoedaCond As String
            Get
                Return Texto("TipoMoedaCond")
            End Get
        End Property
        Public ReadOnly Property TipoMoedaReq As String
            Get
                Return Texto("TipoMoedaReq")
            End Get
        End Property
        Public ReadOnly Property TipoMoedaDev As String
            Get
                Return Texto("TipoMoedaDev")
            End Get
        End Property
        ''' <summary>
        ''' Quitado comes back as the stored text; compare it as a string, since no Boolean
        ''' conversion is made here.
        ''' </summary>
        Public ReadOnly Property Quitado As String
            Get
                Return Texto("Quitado")
            End Get
        End Property
    End Class
End Class
