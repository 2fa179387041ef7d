Imports CLSSCPE
Imports System.Web.UI.WebControls

Public Class NovoRelat2
    Inherits System.Web.UI.Page

#Region " Código gerado pelo Web Form Designer "

    'Esta chamada é exigida pelo Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Protected WithEvents imgPrefeitura As System.Web.UI.WebControls.Image
    Protected WithEvents Image1 As System.Web.UI.WebControls.Image
    Protected WithEvents txtDtInicio As System.Web.UI.WebControls.TextBox
    Protected WithEvents ddlUsuario As System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtAssunto As System.Web.UI.WebControls.TextBox
    Protected WithEvents ddlTipoProc As System.Web.UI.WebControls.DropDownList
    Protected WithEvents btnImprimir As System.Web.UI.WebControls.ImageButton
    Protected WithEvents lblMsg As System.Web.UI.WebControls.Label
    Protected WithEvents lblTotal As System.Web.UI.WebControls.Label
    Protected WithEvents DataGrid1 As System.Web.UI.WebControls.DataGrid
    Protected WithEvents lblLogin As System.Web.UI.WebControls.Label
    Protected WithEvents lblDataHora As System.Web.UI.WebControls.Label
    Protected WithEvents lblIDPrefeitura As System.Web.UI.WebControls.Label
    Protected WithEvents lblPrefeitura As System.Web.UI.WebControls.Label
    Protected WithEvents lblIDUser As System.Web.UI.WebControls.Label
    Protected WithEvents Resumo As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents txtRequerido As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtRequerente As System.Web.UI.WebControls.TextBox
    Protected WithEvents btnFechar As System.Web.UI.WebControls.ImageButton
    Protected WithEvents txtDtFim As System.Web.UI.WebControls.TextBox
    Protected WithEvents btnPesquisar As System.Web.UI.WebControls.ImageButton
    Protected WithEvents ddlAdvogado As System.Web.UI.WebControls.DropDownList
    Protected WithEvents DtInicio1 As System.Web.UI.WebControls.TextBox
    Protected WithEvents DtFim1 As System.Web.UI.WebControls.TextBox
    Protected WithEvents lblClassificacao As System.Web.UI.WebControls.Label
    Protected WithEvents ddlClassificTalrefen As System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtVara As System.Web.UI.WebControls.TextBox
    Protected WithEvents ddlForumComarca As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlOrdenar As System.Web.UI.WebControls.DropDownList
    Protected WithEvents chkTalrefen As System.Web.UI.WebControls.CheckBox
    Protected WithEvents txtObservacoes As System.Web.UI.WebControls.TextBox
    Protected WithEvents ddlProcAdmin As System.Web.UI.WebControls.DropDownList

    'OBSERVAÇÃO: A declaração de espaço reservado a seguir é exigida pelo Web Form Designer.
    'Não a exclua nem a mova.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: O método a seguir é exigido pelo Web Form Designer
        'Não o modifique usando o editor de códigos.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A postback that arrives after the session has lost "User" gets a plain message instead
        ' of the page, and Response.End stops the request so no click or grid handler runs
        ' afterwards.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        ' Setup runs only on the first request; on postbacks the labels and dropdowns keep their
        ' text and selections through view state, so rebinding the lists here would reset the
        ' user's filter choices.
        If Not IsPostBack Then
            If Not Session("User") Is Nothing Then

                Dim thePre As New Prefeitura
                Dim theUser As New Usuario

                ' lblIDUser and lblIDPrefeitura hold the page's state between requests: every
                ' later query, visibility rule and encrypted link reads lblIDPrefeitura.Text or
                ' lblIDUser.Text rather than the session.
                lblIDUser.Text = Session("User").ToString
                lblLogin.Text = theUser.PegaLoginUsuario(Convert.ToInt32(lblIDUser.Text))
                lblIDPrefeitura.Text = thePre.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUser.Text))

                ' Columns are hidden by position, so these indexes must match the column order
                ' declared in the grid markup; for prefeitura ids 3 and 46 the classification
                ' filter is also bound and shown.
                If lblIDPrefeitura.Text = "3" Or lblIDPrefeitura.Text = "46" Then

                    DataGrid1.Columns(5).Visible = False       '' processo administrativo
                    DataGrid1.Columns(6).Visible = False       '' prcoesso mensal
                    DataGrid1.Columns(7).Visible = False       '' provisão contábil
                    DataGrid1.Columns(9).Visible = False       '' prefeita como

                    'Visíveis 
                    ListarClassificacao()
                    ddlClassificTalrefen.Visible = True
                    lblClassificacao.Visible = True
                    chkTalrefen.Visible = True

                End If

                ' Ids 17, 3 and 46 get the phase columns and the checkbox; GerarRelatorio applies
                ' the classification and checkbox filters for the same three ids.
                If lblIDPrefeitura.Text = "17" Or lblIDPrefeitura.Text = "3" Or lblIDPrefeitura.Text = "46" Then
                    DataGrid1.Columns(13).Visible = True '' fase
                    DataGrid1.Columns(14).Visible = True '' Itens de Fase

                    chkTalrefen.Visible = True
                End If

                ' The Status column stays visible only when the prefeitura id is exactly "2".
                If lblIDPrefeitura.Text <> "2" Then
                    DataGrid1.Columns(11).Visible = False       '' Status
                End If

                imgPrefeitura.ImageUrl = "../" & thePre.PegaCaminhoBannerPrefeitura(CInt(lblIDPrefeitura.Text))
                    Resumo.Visible = False

                    ListarUsuarios()
                    ListarAdvogados()
                    ListarForum()
                    ' The print button runs only client script: it shows an alert about landscape
                    ' mode and then prints the browser window.
                    btnImprimir.Attributes.Add("onclick", "alert('Atenção: Para melhor visualização este relatório deverá ser impresso em modo Paisagem'); window.print();")
                    btnFechar.Attributes.Add("OnClick", "fechatudo()")

                    'jogando dados da filtragem
                DtInicio1.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")
                DtFim1.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")
                ' The phase end date defaults to tomorrow; since the filter compares against dates
                ' with no time part, entries sent at any hour today still fall inside the range
                ' once a start date is typed.
                DtFim1.Text = Today.Date.AddDays(1)

                    '''''''''''''''''''' exibição somente dos processos SEM PROCESSO ADMINISTRATIVO VINCULADO
                    If (Request.QueryString("semproc") <> "") Then
                        ddlProcAdmin.SelectedValue = "Não Vinculado"
                    End If
                    '''''<--   FIM PROCESSOS SEM ADMIN.   -->'''''
                Else
                    Me.Controls.Clear() ' limpando a prágina
                    Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
                End If
            End If
    End Sub
    ''' <summary>
    ''' Binds forum names with no DataValueField, so each item's value equals its name; the appended
    ''' empty item is selected by default and an empty selection adds no forum filter.
    ''' </summary>
    Private Sub ListarForum()
            Dim theProc As New ProcessoJudicial
            Dim theForum As New Forum
            Dim dsfo As New DsForumJU
            dsfo = theForum.ListarForum(Convert.ToInt32(lblIDPrefeitura.Text), 0)
            ddlForumComarca.DataSource = dsfo
            ddlForumComarca.DataTextField = "NomeForum"
            ddlForumComarca.DataBind()
            ddlForumComarca.Items.Add("")
            ddlForumComarca.Items(ddlForumComarca.Items.Count - 1).Selected = True

        End Sub
    'CLASSIFICAÇÃO
    Private Sub ListarClassificacao()

        Dim theProc As New ProcessoJudicial
        Dim oDsClassificacao As New DsClassificacaoJU

        oDsClassificacao = theProc.ListarClassificacaoTalrefen(CInt(lblIDPrefeitura.Text))

        ddlClassificTalrefen.DataSource = oDsClassificacao
        ddlClassificTalrefen.DataTextField = "Classificacao"
        ddlClassificTalrefen.DataBind()
        ddlClassificTalrefen.Items.Add("")
        ddlClassificTalrefen.Items(ddlClassificTalrefen.Items.Count - 1).Selected = True

    End Sub

    Private Sub ListarAdvogados()
        Dim theAdv As New Advogado
        Dim dsAdv As New DsAdvogadoJU
        dsAdv = theAdv.ListarAdvogado(Convert.ToInt32(lblIDPrefeitura.Text), 0)


        With ddlAdvogado
            .DataSource = dsAdv
            .DataTextField = "Nome"
            .DataBind()
            .Items.Add("TODOS")
            .Items(.Items.Count - 1).Selected = True
        End With

    End Sub
    Private Sub ListarUsuarios()
        Dim theUser As New Usuario
        Dim dsUser As New DsUsuarioJU
        dsUser = theUser.ListarUsuario(Convert.ToInt32(lblIDPrefeitura.Text), 0)

        With ddlUsuario
            .DataSource = dsUser
            .DataTextField = "Login"
            .DataBind()
            .Items.Add("TODOS")
            .Items(.Items.Count - 1).Selected = True
        End With
    End Sub
    ''' <summary>
    ''' Runs the finished SQL batch and shows every returned row on a single grid page, then fills
    ''' the summary block.
    ''' </summary>
    Private Sub GeraRelatorio(ByVal Query As String)
        Try
            Dim theRelat As New Relatorio
            Dim dsRelat As New DsRelatorio2
            dsRelat = theRelat.ListarRelatorio2(Query)
            ' PageSize is set one above the row count so all rows fit on the first page; the total
            ' below reads PageSize back minus one, e.g. 42 rows give PageSize 43 and "Total de
            ' processos : 42", and zero rows give 0.
            DataGrid1.PageSize = dsRelat.TbProcessoJJU.Count + 1
            DataGrid1.DataSource = dsRelat.TbProcessoJJU
            DataGrid1.DataMember = "TbProcessoJJU"
            DataGrid1.DataBind()
            lblTotal.Text = "Total  de processos : " & _
            FormatNumber(Convert.ToString(DataGrid1.PageSize - 1), 0)
            lblDataHora.Text = Date.Now.ToString
            Resumo.Visible = True
        Catch ex As Exception
            ' The bare Throw rethrows the same exception with its original stack trace, so callers
            ' see the failure from ListarRelatorio2 unchanged.
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Doubles every single quote so a value pasted inside a quoted SQL literal keeps its text,
    ''' e.g. O'Neil becomes O''Neil.
    ''' </summary>
    Private Function TratarTexto(ByVal valor As String) As String
        Return Replace(valor, "'", "''")
    End Function
    ''' <summary>
    ''' Builds one two-statement batch: the first SELECT groups each process of this prefeitura into
    ''' temp table #procju with its lowest requerente and requerido party ids and highest phase id;
    ''' the second joins those ids back to party names and that phase row, then the filters and the
    ''' ordering are appended.
    ''' </summary>
    Private Sub GerarRelatorio()
        Dim ssql As String = ""
        ssql = "SELECT tj.idprefeitura,tj.datahora,tj.idprocessoj, tj.numero,tj.arquivado,datadistribuicao,idrequerente=min(tre.idparte)," & _
        "idrequerido=min(tro.idparte),assunto,nomeforum,cartoriovara,prefeituracomo,ts.login,numprocadmin," & _
        " anoprocadmin, tj.obs,tj.TemProcAdmin, tj.classificacao1,idfase = MAX(idfase) INTO #procju FROM tbprocessojju tj left outer " & _
        " join tbrequerenteju tre on tre.idprocessoj = tj.idprocessoj left outer join tbrequeridoju tro on " & _
        " tro.idprocessoj = tj.idprocessoj left outer join tbusuarioju ts on ts.idusuario = tj.idusuario left outer join tbfasesju on tbfasesju.idprocessoj = tj.idprocessoj"
        ' Both statements restrict rows to the current prefeitura id, which is concatenated as
        ' plain text from the label.
        ssql += " WHERE(tj.idprefeitura =" & lblIDPrefeitura.Text & ")"
        ssql += " GROUP BY tj.idprefeitura,tj.idprocessoj, tj.numero,tj.arquivado,tj.datahora, datadistribuicao,assunto,TemProcAdmin,nomeforum,cartoriovara,prefeituracomo,ts.login,numprocadmin,anoprocadmin,tj.obs,tj.classificacao1"
        ' t4 is the phase row with the highest idfase per process, so the phase date filter and
        ' phase ordering use only that latest phase.
        ssql += " SELECT pj.idprefeitura,pj.idprocessoj,pj.numero,pj.arquivado,datadistribuicao,requerente=tru.nome,requerido=trz.nome,acao = assunto,TemProcAdmin,nomeforum,cartoriovara,pj.prefeituracomo," & _
        " Login, numprocadmin, anoprocadmin, Providencia, DataHoraEnvio, pj.idfase 'fase' FROM #procju pj left " & _
        " outer join tbparteju tru on tru.idparte = pj.idrequerente left outer join tbparteju trz on trz.idparte = pj.idrequerido left outer join tbfasesju t4 on t4.idfase = pj.idfase "
        ssql += " WHERE(pj.idprefeitura =" & lblIDPrefeitura.Text & " )"


        '-----'
        'FILTROS'
        '-----'

        'DATA DA FASE 
        If Not DtInicio1.Text = "" And Not DtFim1.Text = "" Then
            If IsDate(DtInicio1.Text) And IsDate(DtFim1.Text) Then
                ssql += " AND t4.DataHoraEnvio BETWEEN '" & _
                        Format(CDate(DtInicio1.Text), "MM/dd/yyyy") & "' AND '" & _
                        Format(CDate(DtFim1.Text), "MM/dd/yyyy") & "' "
            End If
        End If

        'DATA DO PROCESSO
        If Not txtDtInicio.Text = "" And Not txtDtFim.Text = "" Then
            'Verifica as datas
            If IsDate(txtDtInicio.Text) And IsDate(txtDtFim.Text) Then
                ssql += " AND DataDistribuicao BETWEEN '" & _
                        Format(CDate(txtDtInicio.Text), "MM/dd/yyyy") & "' AND '" & _
                        Format(CDate(txtDtFim.Text), "MM/dd/yyyy") & "' "
            End If
        End If

        'USUARIO CADASTRADOR DO PROCESSO JUDICIAL
        If ddlUsuario.SelectedValue <> "TODOS" Then
            ssql += " AND Login='" & TratarTexto(ddlUsuario.SelectedValue) & "' "
        End If

        'ADVOGADO VINCULADO AO PROCESSO
        If ddlAdvogado.SelectedValue <> "TODOS" Then
            ' Lawyers are matched by name within this prefeitura, then processes are kept when
            ' they link to any matching lawyer id in TbProcAdvogadoJU.
            ssql += " AND pj.idprocessoj in (select idprocessoj from TbProcAdvogadoJU where idadvogado in (select idadvogado from tbadvogadoju where idprefeitura=" & lblIDPrefeitura.Text & " and nome='" & TratarTexto(ddlAdvogado.SelectedValue) & "')) "
        End If

        'ASSUNTO
        If txtAssunto.Text <> "" Then
            ' The text filters below use LIKE with % on both sides, so each matches the typed text
            ' anywhere in the field.
            ssql += " AND Assunto LIKE '%" & TratarTexto(txtAssunto.Text) & "%' "
        End If

        'REQUERIDO 
        If txtRequerido.Text <> "" Then
            ssql += " AND trz.nome LIKE '%" & TratarTexto(txtRequerido.Text) & "%' "
        End If

        'REQUERENTE
        If txtRequerente.Text <> "" Then
            ssql += " AND tru.nome LIKE '%" & TratarTexto(txtRequerente.Text) & "%' "
        End If

        'FORUM
        If ddlForumComarca.SelectedValue <> "" Then
            ssql += " AND nomeforum LIKE '%" & TratarTexto(ddlForumComarca.SelectedValue) & "%' "
        End If

        'VARA
        If txtVara.Text <> "" Then
            ssql += " AND CartorioVara LIKE '%" & TratarTexto(txtVara.Text) & "%' "
        End If

        'OBSERVAÇÕES DO PROCESSO
        If txtObservacoes.Text <> "" Then
            ssql += " AND pj.Obs LIKE '%" & TratarTexto(txtObservacoes.Text) & "%' "
        End If

        '''''''''''''''' FILTRO POR PROCESSO VINCULADO OU NÃO A UM PROCESSO ADMINISTRATIVO 
        If ddlProcAdmin.SelectedValue <> "TODOS" Then
            If ddlProcAdmin.SelectedValue = "Vinculado com Admin." Then
                ssql &= " AND TemProcAdmin = 'SIM' "
            Else
                ssql &= " AND TemProcAdmin = 'NÃO' "
            End If
        End If
        '''''''''<--   FIM PROCESSOS VINCULADO OU NÃO A UM PROCESSO ADMINISTRATIVO    -->'''''''

        'TIPO DO PROCESSO
        If ddlTipoProc.SelectedValue <> "TODOS" Then
            ssql += " AND pj.prefeituracomo = '" & TratarTexto(ddlTipoProc.SelectedValue) & "' "
        End If

        '----------------------
        'Classificação / Finalizar
        '----------------------
        If lblIDPrefeitura.Text = "3" Or lblIDPrefeitura.Text = "17" Or lblIDPrefeitura.Text = "46" Then

            'CLASSIFICAÇÃO
            If ddlClassificTalrefen.SelectedValue <> "" Then
                ssql += " AND classificacao1 = '" & TratarTexto(ddlClassificTalrefen.SelectedValue) & "' "
            End If

            'FINALIZAR
            If chkTalrefen.Checked = True Then
                ' When checked, only processes whose arquivado column is 'NÃO' are kept.
                ssql += " AND pj.arquivado='NÃO' "
            End If
        End If


        '-----'
        'ORDENAÇÃO'
        '-----'
        If lblIDPrefeitura.Text = "3" Or lblIDPrefeitura.Text = "17" Then
            ssql += " ORDER BY tru.nome DROP TABLE #procju "
        Else

            'REQUERENTE
            If ddlOrdenar.SelectedValue = "1" Then
                ssql += " ORDER BY tru.nome DROP TABLE #procju "
            End If

            'REQUERIDO
            If ddlOrdenar.SelectedValue = "2" Then
                ssql += " ORDER BY trz.nome DROP TABLE #procju "
            End If

            'PROCESSO
            If ddlOrdenar.SelectedValue = "3" Then
                ssql += " ORDER BY pj.numero DROP TABLE #procju "
            End If

            'DATA DISTRIBUIÇÃO
            If ddlOrdenar.SelectedValue = "4" Then
                ssql += " ORDER BY datadistribuicao asc DROP TABLE #procju "
            End If

            'ASSUNTO
            If ddlOrdenar.SelectedValue = "5" Then
                ssql += " ORDER BY assunto DROP TABLE #procju "
            End If

            'USUARIO
            If ddlOrdenar.SelectedValue = "6" Then
                ssql += " ORDER BY Login DROP TABLE #procju "
            End If

            'DATA DA FASE
            If ddlOrdenar.SelectedValue = "7" Then
                ssql += " ORDER BY t4.DataHoraEnvio asc DROP TABLE #procju "
            End If
        End If
        GeraRelatorio(ssql)
    End Sub

    ''' <summary>
    ''' The grid's Delete command is used to change a process status: the process id comes from the
    ''' first cell, and the report is rebuilt with the current filters so the new status shows.
    ''' </summary>
    Private Sub DataGrid1_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.DeleteCommand
        Dim theUser As New ProcessoJudicial

        theUser.AlterarStatusProcessoJudicial(CInt(e.Item.Cells(0).Text))

        GerarRelatorio()

    End Sub

    ''' <summary>
    ''' The Edit command opens the process history page in a new window by writing a script tag into
    ''' the response, with the process id and user id passed through CriptografarURL.
    ''' </summary>
    Private Sub DataGrid1_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.EditCommand
        Dim crip As New Criptografia
        Dim str As String = "<script> window.open('../Consultas/AndamentoJudicial.aspx?idprocesso=" & crip.CriptografarURL(e.Item.Cells(0).Text, "<CHAVE_CRIPTOGRAFIA_URL>")
        str &= "&iduser=" & crip.CriptografarURL(lblIDUser.Text, "<CHAVE_CRIPTOGRAFIA_URL>")
        str += "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(str)
    End Sub

    ''' <summary>
    ''' Searching only rebuilds the report from the filter controls' current values.
    ''' </summary>
    Private Sub btnPesquisar_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnPesquisar.Click
        GerarRelatorio()

    End Sub

    ''' <summary>
    ''' Every row other than header and footer gets a confirm dialog on the link button in cell 13;
    ''' returning false from onclick cancels the postback, so the status handler runs only after the
    ''' user accepts.
    ''' </summary>
    Private Sub DataGrid1_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles DataGrid1.ItemDataBound

        If e.Item.ItemType <> ListItemType.Header And e.Item.ItemType <> ListItemType.Footer Then
            Dim btn As LinkButton
            btn = CType(e.Item.Cells(13).Controls(0), LinkButton)
            btn.Attributes("onclick") = "javascript:return confirm('ATENÇÃO: Deseja alterar o Status Atual?')"
        End If

    End Sub

    ''' <summary>
    ''' The Update command opens the phase page for the row's process in a new window, with the user
    ''' id and process id passed through CriptografarURL in the query string.
    ''' </summary>
    Private Sub DataGrid1_UpdateCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.UpdateCommand

        Dim thecrip As New Criptografia
        Dim thePre As New Prefeitura
        Dim str As String = "<script> window.open('../Processos/FaseProcJudicial1.aspx?iduser=" & thecrip.CriptografarURL(lblIDUser.Text, "<CHAVE_CRIPTOGRAFIA_URL>")
        str &= "&idprocesso=" & thecrip.CriptografarURL(e.Item.Cells(0).Text, "<CHAVE_CRIPTOGRAFIA_URL>") & "', ''"
        str &= ",'height=1800, width=785, top=100, left=109, scrollbars=yes, resizable=yes')</script>"
        Response.Write(str)
    End Sub

    ''' <summary>
    ''' Changing the sort order reruns the whole query with the current filters, since ordering is
    ''' part of the SQL.
    ''' </summary>
    Protected Sub ddlOrdenar_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs) Handles ddlOrdenar.SelectedIndexChanged
        GerarRelatorio()
    End Sub

End Class
