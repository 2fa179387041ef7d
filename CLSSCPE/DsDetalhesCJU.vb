''' <summary>
''' Holds TbRemessaCJU and declares its nine columns in the table constructor: the send and receipt
''' timestamps, Origem, Destino, Providencia, Recebido, and the Prazo and PrazoData pair. The row
''' class adds no typed properties.
''' </summary>
Public Class DsDetalhesCJU
    Inherits DataSet

    Public ReadOnly TbRemessaCJU As New TbRemessaCJUDataTable

    Public Sub New()
        Tables.Add(TbRemessaCJU)
    End Sub

    Public Class TbRemessaCJUDataTable
        Inherits TabelaTipada(Of TbRemessaCJURow)
        Public Sub New()
            ' Prazo is an Integer and PrazoData a Date, declared as separate columns; nothing here
            ' derives one from the other.
            MyBase.New("TbRemessaCJU", "IDRemessa", GetType(Integer), "DataHoraEnvio", GetType(Date), "Origem", GetType(String), "Destino", GetType(String),
                       "Providencia", GetType(String), "Prazo", GetType(Integer), "PrazoData", GetType(Date), "Recebido", GetType(String),
                       "DataHoraRecebimento", GetType(Date))
        End Sub
    End Class

    Public Class TbRemessaCJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class
End Class
