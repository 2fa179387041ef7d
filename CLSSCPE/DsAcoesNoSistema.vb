' Per user, the actions audited in a period (NovoRelat8).
Public Class DsAcoesNoSistema
    Inherits DataSet

    ''' <summary>
    ''' This table has the same name as the one in DsAcoes but a different column set, so the two
    ''' table classes can't stand in for each other.
    ''' </summary>
    Public ReadOnly TbAuditoriaJU As New TbAuditoriaJUDataTable

    Public Sub New()
        Tables.Add(TbAuditoriaJU)
    End Sub

    Public Class TbAuditoriaJUDataTable
        Inherits TabelaTipada(Of TbAuditoriaJURow)
        Public Sub New()
            ' Acoes is an Integer here, while DsAcoes declares Acao as text.
            MyBase.New("TbAuditoriaJU", "Login", GetType(String), "Acoes", GetType(Integer), "Nome", GetType(String))
        End Sub
    End Class

    Public Class TbAuditoriaJURow
        Inherits LinhaTipada
        Public Sub New(builder As DataRowBuilder)
            MyBase.New(builder)
        End Sub
    End Class
End Class
