''' <summary>
''' Builds a printable extract of one judicial process for the logged-in user. On the first request
''' with a session user, Page_Load decrypts the process ID from the query string and stores it, with
''' the session user ID, in labels. Each loader and handler reads its IDs back from those labels,
''' which carry them across postbacks. Page_Load then fills the banner, the process header, the
''' parties and their lawyers for sides 1 and 2, the phases and the publications, sizing each grid
''' to show all its rows on one page. On postback, the grid EditCommand handlers and Label1_Click
''' write a script that opens a popup, passing a row ID and the user ID encrypted with the same key
''' literal used to decrypt the process ID.
''' </summary>
Public Class AndamentoJudicial
    Inherits System.Web.UI.Page

#Region " Código gerado pelo Web Form Designer "

    'O Web Form Designer requer essa chamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'OBSERVAÇÃO: A instrução a seguir é exigida pelo Web Form Designer
    'Não se deve excluí-la nem movê-la.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: O Web Form Designer requer essa chamada de método
        'Não a modifique com o editor de códigos.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Data is loaded only on the first request. On postbacks the grids and labels keep their
    ''' contents from view state, and only the event handlers act.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Coloque aqui o código de usuário para inicializar a página
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        Dim I_IDPrefeitura As Integer

        If Not Page.IsPostBack Then
            If Not Session.Item("User") Is Nothing Then
                Dim objCript As New CLSSCPE.Criptografia
                ' The request must carry idprocesso, encrypted with the key literal that the popup
                ' handlers also use. The decrypted text later goes through Convert.ToInt32, so it
                ' must be an integer string.
                lblIDProcesso.Text = objCript.DescriptografarURL(Request.QueryString("idprocesso").ToString, "#!$a36?@")
                ' The session user value serves as the numeric user ID, because every later lookup
                ' converts lblIDUsuario.Text to an integer.
                lblIDUsuario.Text = Session("User").ToString

                '************************************************************
                '                       BANNER DA PREFEITURA
                '************************************************************
                Dim objPrefeitura As New CLSSCPE.Prefeitura
                I_IDPrefeitura = objPrefeitura.PegaIDPrefeituraPorUsuario(CInt(lblIDUsuario.Text))
                ' The stored banner path is prefixed with "../" so that it resolves from the
                ' folder above this page.
                Me.imgPrefeitura.ImageUrl = "../" & objPrefeitura.PegaCaminhoBannerPrefeitura(I_IDPrefeitura)

                ' CarregaDadosProcesso runs first. If it finds no row, it clears the controls and
                ' writes a message, but Exit Sub leaves only that method, so the loaders below
                ' still run.
                CarregaDadosProcesso()
                CarregaDadosRequerente()
                CarregaDadosAdvogadoRequerente()
                CarregaDadosRequerido()
                CarregaDadosAdvogadoRequerido()
                CarregaAndamento()
                PopulaGridPublicacao()

                ' The browser does the printing: the link's onclick calls window print, so no
                ' postback is needed.
                lbkImprimir.Attributes.Add("onclick", "javascript:print();")
            Else
                ' On a first request without a session user, the controls are removed and only the
                ' message is written. Unlike the postback case, the request is not ended here.
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Binds the process's publications to gridPublicacao. gridPublicacao_EditCommand later reads
    ''' the first cell of a row as the publication ID.
    ''' </summary>
    Private Sub PopulaGridPublicacao()
        Dim objPublicacao As New CLSSCPE.Publicacao
        Dim objPrefeitura As New CLSSCPE.Prefeitura
        Dim I_IDPrefeitura As Integer

        '************************************************************
        '                       PEGA IDPREFEITURA LOGADA
        '************************************************************
        I_IDPrefeitura = objPrefeitura.PegaIDPrefeituraPorUsuario(System.Convert.ToInt32(lblIDUsuario.Text))

        '************************************************************
        '                       PEGA PUBLICAÇÕES DO PROCESSO
        '************************************************************
        Dim dsPublicacao As CLSSCPE.DsPublicacaoJU
        dsPublicacao = New CLSSCPE.DsPublicacaoJU
        ' Publications are listed by process ID alone. The typed DataSet returned here replaces
        ' the one created just above.
        dsPublicacao = objPublicacao.ListarPublicacao(System.Convert.ToInt32(lblIDProcesso.Text))
        ' PageSize is one more than the row count, so all rows fit on a single page. For example,
        ' 4 publications give PageSize 5 and one page; with no rows PageSize is 1, the smallest
        ' value DataGrid accepts.
        Me.gridPublicacao.PageSize = dsPublicacao.TbPublicacaoJU.Count + 1
        Me.gridPublicacao.DataSource = dsPublicacao
        ' DataMember selects which table of the typed DataSet the grid binds to.
        Me.gridPublicacao.DataMember = "TbPublicacaoJU"
        Me.gridPublicacao.DataBind()
    End Sub

    ''' <summary>
    ''' Binds the phases to gridExtrato, then fills the footer: the phase count, the print time and
    ''' the login of the user viewing the page.
    ''' </summary>
    Private Sub CarregaAndamento()
        Dim objProcessoJudic As New CLSSCPE.ProcessoJudicial
        Dim dsFasesJudic As New CLSSCPE.DsFasesJU
        dsFasesJudic = objProcessoJudic.ListarFaseProcessoJudic(System.Convert.ToInt32(lblIDProcesso.Text))
        Me.gridExtrato.PageSize = dsFasesJudic.TbFasesJU.Count + 1
        Me.gridExtrato.DataSource = dsFasesJudic
        Me.gridExtrato.DataMember = "TbFasesJU"
        Me.gridExtrato.DataBind()

        If gridExtrato.Items.Count > 0 Then
            ' Because PageSize covers every row, Items.Count equals the total number of phases.
            ' For example, 7 phases give PageSize 8, 7 items, and the label shows 7.
            lblQtdade.Text = gridExtrato.Items.Count
        Else
            lblQtdade.Text = "0"
        End If

        ' Uses server local time, turned into text with the current culture.
        lblDtImpressao.Text = Date.Now()

        Dim objUsuario As New CLSSCPE.Usuario
        ' This is the user viewing the page, not the one who registered the process (see
        ' lblUsuarioCad).
        lblUsuario.Text = objUsuario.PegaLoginUsuario(System.Convert.ToInt32(lblIDUsuario.Text))
    End Sub

    ''' <summary>
    ''' Binds side 1 parties to gridRequerentes. gridRequerentes_EditCommand reads the first cell of
    ''' each row as the party ID.
    ''' </summary>
    Private Sub CarregaDadosRequerente()
        '************************************************************
        '                   PARAMETROS PARTE REQUERENTE
        '                               1 - REQUERENTE
        '                               2 - REQUERIDO
        '************************************************************
        Dim objProcessoJudic As New CLSSCPE.ProcessoJudicial
        Dim dsParte As New CLSSCPE.DsParteJU
        dsParte = objProcessoJudic.ListarPartesDoProcesso(System.Convert.ToInt32(lblIDProcesso.Text), 1)

        ' Uses the same one-page sizing as the other grids: the row count plus one.
        Me.gridRequerentes.PageSize = dsParte.TbParteJU.Count + 1
        Me.gridRequerentes.DataSource = dsParte
        Me.gridRequerentes.DataMember = "TbParteJU"
        Me.gridRequerentes.DataBind()
    End Sub

    ''' <summary>
    ''' Works like CarregaDadosRequerente but for side 2, feeding gridRequeridos and its EditCommand
    ''' handler.
    ''' </summary>
    Private Sub CarregaDadosRequerido()
        '************************************************************
        '                   PARAMETROS PARTE REQUERENTE
        '                               1 - REQUERENTE
        '                               2 - REQUERIDO
        '************************************************************
        Dim objProcessoJudic As New CLSSCPE.ProcessoJudicial
        Dim dsParte As New CLSSCPE.DsParteJU
        dsParte = objProcessoJudic.ListarPartesDoProcesso(System.Convert.ToInt32(lblIDProcesso.Text), 2)

        Me.gridRequeridos.PageSize = dsParte.TbParteJU.Count + 1
        Me.gridRequeridos.DataSource = dsParte
        Me.gridRequeridos.DataMember = "TbParteJU"
        Me.gridRequeridos.DataBind()
    End Sub

    ''' <summary>
    ''' Binds side 1 lawyers to gridAdvogadosRequerentes. gridAdvogadosRequerentes_EditCommand reads
    ''' the first cell of a row as the lawyer ID.
    ''' </summary>
    Private Sub CarregaDadosAdvogadoRequerente()
         '************************************************************
        '                   PARAMETROS PARTE REQUERENTE
        '                               1 - REQUERENTE
        '                               2 - REQUERIDO
        '************************************************************
        Dim objAdvogado As New CLSSCPE.ProcessoJudicial
        Dim dsAdvogado As New CLSSCPE.DsAdvogadoJU
        dsAdvogado = objAdvogado.ListarAdvogadosNoProcesso(System.Convert.ToInt32(lblIDProcesso.Text), 1)

        Me.gridAdvogadosRequerentes.PageSize = dsAdvogado.TbAdvogadoJU.Count + 1
        Me.gridAdvogadosRequerentes.DataSource = dsAdvogado
        Me.gridAdvogadosRequerentes.DataMember = "TbAdvogadoJU"
        Me.gridAdvogadosRequerentes.DataBind()
    End Sub

    ''' <summary>
    ''' Binds side 2 lawyers to gridAdvogadosRequeridos in the same way.
    ''' </summary>
    Private Sub CarregaDadosAdvogadoRequerido()
        '************************************************************
        '                   PARAMETROS PARTE REQUERENTE
        '                               1 - REQUERENTE
        '                               2 - REQUERIDO
        '************************************************************
        Dim objAdvogado As New CLSSCPE.ProcessoJudicial
        Dim dsAdvogado As New CLSSCPE.DsAdvogadoJU
        dsAdvogado = objAdvogado.ListarAdvogadosNoProcesso(System.Convert.ToInt32(lblIDProcesso.Text), 2)

        Me.gridAdvogadosRequeridos.PageSize = dsAdvogado.TbAdvogadoJU.Count + 1
        Me.gridAdvogadosRequeridos.DataSource = dsAdvogado
        Me.gridAdvogadosRequeridos.DataMember = "TbAdvogadoJU"
        Me.gridAdvogadosRequeridos.DataBind()
    End Sub

    ''' <summary>
    ''' Fills the header labels from the first row of the process found for this user's prefeitura
    ''' and process ID.
    ''' </summary>
    Private Sub CarregaDadosProcesso()
        Dim objProcessoJudic As New CLSSCPE.ProcessoJudicial
        Dim dsProcessoJudic As New CLSSCPE.DsProcessoJJU
        Dim objPrefeitura As New CLSSCPE.Prefeitura
        Dim I_IDPrefeitura As Integer
        
        '************************************************************
        '                       PEGA IDPREFEITURA LOGADA
        '************************************************************
        I_IDPrefeitura = objPrefeitura.PegaIDPrefeituraPorUsuario(System.Convert.ToInt32(lblIDUsuario.Text))
        ' Because the query also filters by the user's prefeitura, a process ID that belongs to
        ' another prefeitura returns no row and is reported as not found.
        dsProcessoJudic = objProcessoJudic.ListarProcessoJudic(I_IDPrefeitura, System.Convert.ToInt32(lblIDProcesso.Text))
        ' With zero rows, the page's controls are dropped and only the message is written.
        If dsProcessoJudic.TbProcessoJJU.Count = 0 Then
            Me.Controls.Clear()
            Response.Write("PROCESSO NÃO LOCALIZADO")
            Exit Sub
        End If

        ' Only row 0 is read; any further rows returned are ignored.
        lblNumero.Text = dsProcessoJudic.TbProcessoJJU(0).Numero
        lblNumOrdem.Text = dsProcessoJudic.TbProcessoJJU(0).NumOrdem

        '************************************************************
        '                       DATA DE DISTRIBUIÇÃO
        '************************************************************
        If dsProcessoJudic.TbProcessoJJU(0).IsDataDistribuicaoNull Then
            ' Reading a null column through a typed DataSet property throws. So the distribution
            ' date is checked first and shown empty when it is null.
            lblData.Text = ""
        Else
            ' The date is converted to text with the current culture.
            lblData.Text = dsProcessoJudic.TbProcessoJJU(0).DataDistribuicao
        End If

        lblVol.Text = dsProcessoJudic.TbProcessoJJU(0).QtdeVolume
        lblTipoProcesso.Text = dsProcessoJudic.TbProcessoJJU(0).TipoProcesso
        lblForum.Text = dsProcessoJudic.TbProcessoJJU(0).NomeForum
        lblCartorioVara.Text = dsProcessoJudic.TbProcessoJJU(0).CartorioVara
        lblAssunto.Text = dsProcessoJudic.TbProcessoJJU(0).Assunto
        ' Formats the value with two decimals and culture grouping: 1234.5 shows as "1,234.50"
        ' under en-US or "1.234,50" under pt-BR.
        lblValorCausa.Text = FormatNumber(dsProcessoJudic.TbProcessoJJU(0).ValorCausa, 2)
        ' Label1 gets the administrative process number and lblAno gets its year. Label1_Click
        ' reads both back to look up that process.
        Label1.Text = dsProcessoJudic.TbProcessoJJU(0).NumProcAdmin
        lblAno.Text = dsProcessoJudic.TbProcessoJJU(0).AnoProcAdmin
        lblNossoNumero.Text = dsProcessoJudic.TbProcessoJJU(0).NossoNumero
        lblAn.Text = dsProcessoJudic.TbProcessoJJU(0).AnoOrdem
        lblNovoNumProcesso.Text = dsProcessoJudic.TbProcessoJJU(0).NossoNumero
        lblAnoN.Text = dsProcessoJudic.TbProcessoJJU(0).AnoNovoNumero
        lblIDOrigem.Text = dsProcessoJudic.TbProcessoJJU(0).IDOrigem
        lblSetor.Text = dsProcessoJudic.TbProcessoJJU(0).Setor
        lblClassificacao.Text = dsProcessoJudic.TbProcessoJJU(0).Classificacao
        lblNumProcOrigem.Text = dsProcessoJudic.TbProcessoJJU(0).NumProcessoOrigem

        '************************************************************
        '                       TRATA ORIGEM
        '************************************************************
        If dsProcessoJudic.TbProcessoJJU(0).Importado = "SIM" Then
            ' The origin labels appear only when Importado equals "SIM" exactly; under a binary
            ' text comparison, "sim" hides them.
            lblTextoOrigem.Visible = True
            lblOrigem.Visible = True
        Else
            lblTextoOrigem.Visible = False
            lblOrigem.Visible = False
        End If

        lblObs.Text = dsProcessoJudic.TbProcessoJJU(0).Obs

        '************************************************************
        '                      PEGA NOME DO USUARIO 
        '************************************************************
        Dim objUsuario As New CLSSCPE.Usuario
        ' Looks up the login of the user recorded on the process row, as distinct from the viewing
        ' user shown in lblUsuario.
        lblUsuarioCad.Text = objUsuario.PegaLoginUsuario(System.Convert.ToInt32(dsProcessoJudic.TbProcessoJJU(0).IDUsuario))
        lblAssessor.Text = dsProcessoJudic.TbProcessoJJU(0).Assessor

        ' The extra classification and archive labels are shown and filled only when the
        ' prefeitura ID equals 3. For other IDs they keep their markup settings.
        If I_IDPrefeitura = 3 Then
            '************************************************************
            '                       PARA A PREFEITURA DE ID 3
            '************************************************************
            Me.lblClassificacaoDiego.Visible = True
            Me.lblTipoClassificDiego.Visible = True
            Me.lblArquiv.Visible = True
            Me.lblArq.Visible = True
            Me.lblTipoClassificDiego.Text = dsProcessoJudic.TbProcessoJJU(0).Classificacao1
            Me.lblArq.Text = dsProcessoJudic.TbProcessoJJU(0).Arquivado
        End If
    End Sub

    ''' <summary>
    ''' Runs on a postback from Label1, which holds the administrative process number set by
    ''' CarregaDadosProcesso.
    ''' </summary>
    Private Sub Label1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label1.Click
       ' Empty text and "0" mean there is no linked administrative process, so no lookup is made.
       If Not Label1.Text = "" And Not Label1.Text = "0" Then
            Dim objProcessoAdmin As New CLSSCPE.ProcessoAdministrativo
            Dim objPrefeitura As New CLSSCPE.Prefeitura
            Dim I_IDPrefeitura As Integer
            Dim I_IDProcessoAdmin As Integer

            '************************************************************
            '                       PEGA IDPREFEITURA LOGADA
            '************************************************************
            I_IDPrefeitura = objPrefeitura.PegaIDPrefeituraPorUsuario(CInt(lblIDUsuario.Text))
            ' Takes the number and year back from Label1 and lblAno. lblAno must hold an integer
            ' for CInt to succeed.
            I_IDProcessoAdmin = objProcessoAdmin.PegaIDProcessoAdmin(I_IDPrefeitura, Label1.Text, CInt(lblAno.Text))

            '************************************************************
            '                       CONSULTA PROCESSO ADMIN.
            '************************************************************
            If Not I_IDProcessoAdmin = 0 Then
                Dim objCript As New CLSSCPE.Criptografia

                Dim Script As String
                ' The script is written straight into the response, so it comes before the page
                ' markup and opens the administrative extract in a popup. Both IDs are encrypted
                ' with the same key literal that Page_Load uses for decryption.
                Script = "<script> window.open('../Consultas/AndamentoAdmin.aspx?idprocesso=" & objCript.CriptografarURL(I_IDProcessoAdmin.ToString, "#!$a36?@")
                Script = Script & "&iduser=" & objCript.CriptografarURL(lblIDUsuario.Text, "#!$a36?@")
                Script = Script & "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
                Response.Write(Script)
            Else
                ' After this line Label1 holds the message text, so it is disabled; otherwise a
                ' later click would pass that text to the lookup as the process number.
                Label1.Text = "O PROCESSO ADMIN.: " & Label1.Text & " NÃO FOI LOCALIZADO"
                Label1.Font.Bold = True
                Label1.Enabled = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens the party detail popup for the clicked row, taking the party ID from the row's first
    ''' cell, which CarregaDadosRequerente fills.
    ''' </summary>
    Private Sub gridRequerentes_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles gridRequerentes.EditCommand
        Dim objCript As New CLSSCPE.Criptografia

        Dim Script As String
        Script = "<script> window.open('ConsultaDadosParte.aspx?iduser=" & objCript.CriptografarURL(lblIDUsuario.Text, "#!$a36?@")
        Script = Script & "&idparte=" & objCript.CriptografarURL(e.Item.Cells(0).Text, "#!$a36?@")
        Script = Script & "', '', 'height=360, width=780, top=10, left=2, scrollbars=no, resizable=no')</script>"
        Response.Write(Script)
    End Sub

    ''' <summary>
    ''' Opens the same popup as gridRequerentes_EditCommand, for a side 2 party.
    ''' </summary>
    Private Sub gridRequeridos_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles gridRequeridos.EditCommand
        Dim objCript As New CLSSCPE.Criptografia

        Dim Script As String
        Script = "<script> window.open('ConsultaDadosParte.aspx?iduser=" & objCript.CriptografarURL(lblIDUsuario.Text, "#!$a36?@")
        Script = Script & "&idparte=" & objCript.CriptografarURL(e.Item.Cells(0).Text, "#!$a36?@")
        Script = Script & "', '', 'height=360, width=780, top=10, left=2, scrollbars=no, resizable=no')</script>"
        Response.Write(Script)
    End Sub

    ''' <summary>
    ''' Opens the lawyer detail popup, taking the lawyer ID from the first cell of the row bound by
    ''' CarregaDadosAdvogadoRequerente.
    ''' </summary>
    Private Sub gridAdvogadosRequerentes_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles gridAdvogadosRequerentes.EditCommand
        Dim objCript As New CLSSCPE.Criptografia

        Dim Script As String
        Script = "<script> window.open('ConsultaDadosAdvogado.aspx?iduser=" & objCript.CriptografarURL(lblIDUsuario.Text, "#!$a36?@")
        Script = Script & "&idadvogado=" & objCript.CriptografarURL(e.Item.Cells(0).Text, "#!$a36?@")
        Script = Script & "', '', 'height=360, width=780, top=10, left=2, scrollbars=no, resizable=no')</script>"
        Response.Write(Script)
    End Sub

    ''' <summary>
    ''' Works like gridAdvogadosRequerentes_EditCommand, for lawyers of side 2.
    ''' </summary>
    Private Sub gridAdvogadosRequeridos_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles gridAdvogadosRequeridos.EditCommand
        Dim objCript As New CLSSCPE.Criptografia

        Dim Script As String
        Script = "<script> window.open('ConsultaDadosAdvogado.aspx?iduser=" & objCript.CriptografarURL(lblIDUsuario.Text, "#!$a36?@")
        Script = Script & "&idadvogado=" & objCript.CriptografarURL(e.Item.Cells(0).Text, "#!$a36?@")
        Script = Script & "', '', 'height=360, width=780, top=10, left=2, scrollbars=no, resizable=no')</script>"
        Response.Write(Script)
    End Sub

    ''' <summary>
    ''' Opens the publication reader for the clicked row, taking the publication ID from the first
    ''' cell bound by PopulaGridPublicacao. Unlike the other popups, the URL puts idpublicacao
    ''' before iduser.
    ''' </summary>
    Private Sub gridPublicacao_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles gridPublicacao.EditCommand
        Dim objCript As New CLSSCPE.Criptografia
        Dim objPrefeitura As New CLSSCPE.Prefeitura
        Dim objPublicacao As New CLSSCPE.Publicacao
        Dim Script As String
        Script = "<script> window.open('LerPublicacao.aspx?idpublicacao=" & objCript.CriptografarURL(e.Item.Cells(0).Text, "#!$a36?@") & "&iduser=" & objCript.CriptografarURL(lblIDUsuario.Text, "#!$a36?@")
        Script = Script & "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=no')</script>"
        Response.Write(Script)
    End Sub
End Class
