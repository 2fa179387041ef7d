Imports CLSSCPE
''' <summary>
''' Web Forms page that lists the principal processes of the logged-in user's prefecture, filtered
''' and sorted by the controls on the page. Page_Load fills the labels and dropdowns on the first
''' request. The search button and the ordering list both call GerarRelatorio, which builds a SQL
''' string and passes it to GeraRelatorio to bind the grid.
''' </summary>
Public Class NovRelat1
    Inherits System.Web.UI.Page


#Region " Código gerado pelo Web Form Designer "

    'Chamada exigida pelo Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Protected WithEvents imgPrefeitura As System.Web.UI.WebControls.Image
    Protected WithEvents lblPrefeitura As System.Web.UI.WebControls.Label
    Protected WithEvents txtDia As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtMes As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtAno As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Holds the prefecture ID that ListarSecretarias, ListarUsuarios and GerarRelatorio read, so
    ''' Page_Load must set it before any of them runs.
    ''' </summary>
    Protected WithEvents lblIDPrefeitura As System.Web.UI.WebControls.Label
    Protected WithEvents lblTotal As System.Web.UI.WebControls.Label
    Protected WithEvents DataGrid1 As System.Web.UI.WebControls.DataGrid
    Protected WithEvents btnImprimir As System.Web.UI.WebControls.ImageButton
    Protected WithEvents Image1 As System.Web.UI.WebControls.Image
    Protected WithEvents lblLogin As System.Web.UI.WebControls.Label
    Protected WithEvents lblDataHora As System.Web.UI.WebControls.Label
    Protected WithEvents txtDtInicio As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtDtFim As System.Web.UI.WebControls.TextBox
    ''' <summary>
    ''' Wraps the report output; it stays hidden until GeraRelatorio has bound data.
    ''' </summary>
    Protected WithEvents Resumo As System.Web.UI.HtmlControls.HtmlGenericControl
    Protected WithEvents lblMsg As System.Web.UI.WebControls.Label
    Protected WithEvents txtAssunto As System.Web.UI.WebControls.TextBox
    Protected WithEvents ddlUsuario As System.Web.UI.WebControls.DropDownList
    Protected WithEvents lblIDUser As System.Web.UI.WebControls.Label
    Protected WithEvents btnFechar As System.Web.UI.WebControls.ImageButton
    Protected WithEvents btnPesquisar As System.Web.UI.WebControls.ImageButton
    Protected WithEvents txtPrazo1 As System.Web.UI.WebControls.TextBox
    Protected WithEvents txtPrazo2 As System.Web.UI.WebControls.TextBox
    Protected WithEvents ddlClassific As System.Web.UI.WebControls.DropDownList
    Protected WithEvents txtInteressado As System.Web.UI.WebControls.TextBox
    Protected WithEvents ddlLocal As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlSecretaria As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlResponsavel As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlDestinatario As System.Web.UI.WebControls.DropDownList
    Protected WithEvents ddlOrdenar As System.Web.UI.WebControls.DropDownList

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: O Web Form Designer requer essa chamada de método.
        'Não a modifique com o editor de códigos.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' On a postback with no user in session, the page output becomes only the message, and
        ' Response.End stops the request, so no search, sort or grid handler runs.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not IsPostBack Then
            If Session("User") IsNot Nothing Then

                Dim objCLS As New CLSSCPE.Prefeitura
                Dim objUser As New Usuario
                lblIDUser.Text = Session("User").ToString
                lblLogin.Text = objUser.PegaLoginUsuario(Convert.ToInt32(lblIDUser.Text))
                'Pega o ID da Prefeitura
                lblIDPrefeitura.Text = objCLS.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUser.Text))
                'Mostra ou o Brasão ou Logo da prefeitura
                imgPrefeitura.ImageUrl = "../" & objCLS.PegaCaminhoBannerPrefeitura(lblIDPrefeitura.Text)
                Resumo.Visible = False
                ' Both lists read lblIDPrefeitura, so they must come after it is set above.
                ListarUsuarios()
                ListarSecretarias()
                btnImprimir.Attributes.Add("onclick", "alert('Atenção: Para melhor visualização este relatório deverá ser impresso em modo Paisagem'); window.print();")
                btnFechar.Attributes.Add("OnClick", "fechatudo()")

                ' Each keypress passes the mask '##/##/####' to the client-side formatar function,
                ' matching the day-first text that CDate later parses.
                txtDtInicio.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")
                txtDtFim.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")

                txtPrazo1.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")
                txtPrazo2.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")
                ' The end date defaults to today, but the start box stays empty, so the period
                ' filter in GerarRelatorio stays off until a start date is typed.
                txtDtFim.Text = Today().Date
            Else
                ' The first request without a session clears the controls and writes the message,
                ' but unlike the postback branch it does not end the response.
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub
    ''' <summary>
    ''' No DataValueField is set, so each item's value equals its Secretaria text, and
    ''' GerarRelatorio uses that value in its subquery. "TODAS" is appended last and selected, and
    ''' GerarRelatorio reads it as no filter.
    ''' </summary>
    Private Sub ListarSecretarias()
        Dim objUser As New Usuario
        Dim dsSecre As New DsSecretariaJU
        Dim objCls As New Prefeitura

        dsSecre = objUser.ListarSecretarias(lblIDPrefeitura.Text)
        ddlSecretaria.DataSource = dsSecre
        ddlSecretaria.DataTextField = "Secretaria"
        ddlSecretaria.DataBind()
        ddlSecretaria.Items.Add("TODAS")
        ddlSecretaria.Items(ddlSecretaria.Items.Count - 1).Selected = True

    End Sub
    Private Sub ListarUsuarios()
        Dim objUser As New Usuario
        Dim dsUser As New DsUsuarioJU


        dsUser = objUser.ListarUsuario(Convert.ToInt32(lblIDPrefeitura.Text), 0)
        ddlUsuario.DataSource = dsUser
        ddlResponsavel.DataSource = dsUser
        ddlDestinatario.DataSource = dsUser
        ddlUsuario.DataTextField = "Login"
        ddlResponsavel.DataTextField = "Login"
        ddlDestinatario.DataTextField = "Login"
        ddlDestinatario.DataValueField = "IDUsuario"
        ddlUsuario.DataBind()
        ddlResponsavel.DataBind()
        ddlDestinatario.DataBind()

        ddlUsuario.Items.Add("TODOS")
        ddlUsuario.Items(ddlUsuario.Items.Count - 1).Selected = True
        ddlResponsavel.Items.Add("TODOS")
        ddlResponsavel.Items(ddlResponsavel.Items.Count - 1).Selected = True
        ddlDestinatario.Items.Add("TODOS")
        ddlDestinatario.Items(ddlDestinatario.Items.Count - 1).Selected = True

    End Sub
    ''' <summary>
    ''' PageSize is set to the row count plus one so every row fits on one page, and lblTotal
    ''' subtracts that one back. For example, 37 rows give a PageSize of 38 and a total of 37; no
    ''' rows give a PageSize of 1 and a total of 0.
    ''' </summary>
    Private Sub GeraRelatorio(ByVal Query As String)
        Dim objRel As Relatorio
        Dim dsRel As DsRelatorio1
        Try
            objRel = New Relatorio
            dsRel = New DsRelatorio1
            dsRel = objRel.ListarRelatorio1(Query)

            With DataGrid1
                .PageSize = dsRel.TbProcessoAJU.Count + 1
                .DataSource = dsRel
                .DataMember = "TbProcessoAJU"
                .DataBind()
            End With
            lblTotal.Text = "Total  de processos : " & FormatNumber(Convert.ToString(DataGrid1.PageSize - 1), 0)
            lblDataHora.Text = DateTime.Now.ToString
            Resumo.Visible = True
        Catch ex As Exception
            ' Rethrows the exception unchanged, so failures reach the click or selection handler
            ' that started the report.
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' Each process is joined to its parties and to its current holder's login. The left join keeps
    ''' processes that have no remittance. Grouping per process makes Interessado the smallest party
    ''' name cut to 20 characters plus '...', and Prazo the latest deadline, both dates shown in
    ''' style 3 (dd/mm/yy).
    ''' </summary>
    Private Sub GerarRelatorio()

        Dim Query As String = "SELECT tp.idprocessoa,tp.numero,data=convert(varchar,data,3),interessado=Left((min(tj.Nome)),20)+'...',assunto,"
        Query += " UsuarioAtual=login,Prazo=convert(varchar,max(prazodata),3),"
        Query += " MAX(IDREMESSA),CARTORIO=tp.Cartorio, AssessorResp FROM tbprocessoaju tp inner join TbInteressadoJU ti "
        Query += " on ti.idprocessoA = tp.idprocessoa  inner join tbparteju tj on tj.idparte = ti.idparte  inner join tbusuarioju tu on tu.idusuario = tp.idatual left outer join tbremessaaju tr on tp.idprocessoa = tr.idprocessoa WHERE tp.Tipo='PRINCIPAL' "


        Query += " and tp.IDPrefeitura=" & lblIDPrefeitura.Text

        ' The period applies only when both boxes are filled and both parse as dates; otherwise it
        ' is skipped without a message. CDate reads the text in the server culture, and the value
        ' is rewritten as MM/dd/yyyy, so under a day-first culture day 5 of month 3 becomes
        ' '03/05/...' in the SQL.
        If txtDtInicio.Text <> "" And txtDtFim.Text <> "" Then
            If IsDate(txtDtInicio.Text) And IsDate(txtDtFim.Text) Then
                Query += " AND Data BETWEEN '" & Format(CDate(txtDtInicio.Text), "MM/dd/yyyy") & "' AND '" & Format(CDate(txtDtFim.Text), "MM/dd/yyyy") & "' "
            End If

        End If
        ' This deadline range filters rows before grouping, so the Prazo shown is the latest
        ' deadline inside the range.
        If txtPrazo1.Text <> "" And txtPrazo2.Text <> "" Then
            If IsDate(txtPrazo1.Text) And IsDate(txtPrazo2.Text) Then
                Query += " AND PrazoData BETWEEN '" & Format(CDate(txtPrazo1.Text), "MM/dd/yyyy") & "' AND '" & Format(CDate(txtPrazo2.Text), "MM/dd/yyyy") & "' "
            End If
        End If
        ' valorFiltro is reused: each TryParse overwrites it, and non-numeric text skips that
        ' filter. Values are not range-checked, so a day of 40 simply matches nothing.
        Dim valorFiltro As Integer
        If txtDia.Text <> "" AndAlso Integer.TryParse(txtDia.Text, valorFiltro) Then
            Query += " AND DAY(tp.DataHora)=" & valorFiltro
        End If
        If txtMes.Text <> "" AndAlso Integer.TryParse(txtMes.Text, valorFiltro) Then
            Query += " AND MONTH(tp.DataHora)=" & valorFiltro
        End If
        If txtAno.Text <> "" AndAlso Integer.TryParse(txtAno.Text, valorFiltro) Then
            Query += " AND YEAR(tp.DataHora)=" & valorFiltro
        End If
        If ddlUsuario.SelectedValue <> "TODOS" Then
            ' Single quotes are doubled before the value goes into the SQL literal; the same is
            ' done for every text filter below.
            Query += " AND Login='" & ddlUsuario.SelectedValue.Replace("'", "''") & "' "
        End If
        If ddlSecretaria.SelectedValue <> "TODAS" Then
            ' Keeps processes whose current holder's login belongs to a user of the chosen
            ' secretariat.
            Query += " AND Login IN (SELECT Login FROM TbUsuarioJU WHERE Secretaria='" & ddlSecretaria.SelectedValue.Replace("'", "''") & "') "
        End If
        If txtAssunto.Text <> "" Then
            Query += " AND Assunto LIKE '%" & txtAssunto.Text.Replace("'", "''") & "%' "
        End If
        If txtInteressado.Text <> "" Then
            Query += " AND tj.Nome LIKE '%" & txtInteressado.Text.Replace("'", "''") & "%' "
        End If
        If ddlClassific.SelectedValue <> "TODOS" Then
            Query += " AND Classificacao ='" & ddlClassific.SelectedValue.Replace("'", "''") & "' "
        End If
        If ddlLocal.SelectedValue <> "TODOS" Then
            Query += " AND tp.Cartorio ='" & ddlLocal.SelectedValue.Replace("'", "''") & "' "
        End If
        If ddlResponsavel.SelectedValue <> "TODOS" Then
            Query += " AND AssessorResp='" & ddlResponsavel.SelectedValue.Replace("'", "''") & "' "
        End If
        If ddlDestinatario.SelectedValue <> "TODOS" Then
            ' Matches processes that have an unreceived remittance to the chosen user, or an
            ' unreceived return in TbCartorioDevolveJU for that user. The outer parentheses keep
            ' the OR inside a single AND term.
            Query += " AND (tp.IDProcessoa IN (SELECT IDProcessoA FROM TBRemessaAJU WHERE IDDestino =" & CInt(ddlDestinatario.SelectedValue) & " AND RECEBIDO='NÃO')"
            Query += "OR tp.IDProcessoa IN (SELECT IDProcessoA FROM TbCartorioDevolveJU WHERE IDUsuario =" & CInt(ddlDestinatario.SelectedValue) & " AND Recebido='NÃO'))"

        End If
        ' Every selected column that is not aggregated must appear here, and each ORDER BY option
        ' below uses either a grouped column or an aggregate.
        Query += " GROUP BY tp.idprocessoa, tp.numero,data,assunto,login,tp.cartorio,AssessorResp "

        ' Values 1 to 7 choose the sort; any other value leaves the row order to the database.
        ' Option 1 sorts by the year of the date, then by number.
        If ddlOrdenar.SelectedValue = "1" Then
            Query += " ORDER BY Year(data),tp.numero asc "
        End If
        If ddlOrdenar.SelectedValue = "2" Then
            Query += " ORDER BY max(data) "
        End If
        If ddlOrdenar.SelectedValue = "3" Then
            Query += " ORDER BY Left((min(tj.Nome)),20) "
        End If
        If ddlOrdenar.SelectedValue = "4" Then
            Query += " ORDER BY assunto "
        End If
        If ddlOrdenar.SelectedValue = "5" Then
            Query += " ORDER BY max(prazodata) "
        End If
        If ddlOrdenar.SelectedValue = "6" Then
            Query += " ORDER BY tp.Cartorio "
        End If
        If ddlOrdenar.SelectedValue = "7" Then
            Query += " ORDER BY AssessorResp "
        End If
        GeraRelatorio(Query)
    End Sub
    ''' <summary>
    ''' Declared without a return type, so the Boolean comes back as Object. With both dates empty
    ''' it reports a missing period. If only one is empty, Convert.ToDateTime("") throws, so the
    ''' user sees the format message instead. Messages are joined with &lt;br /&gt; into lblMsg.
    ''' </summary>
    Public Function ValidaFiltros()
        Dim resultado As Boolean = True
        Dim msg As String = ""
        If txtDtInicio.Text = "" And txtDtFim.Text = "" Then
            msg &= "- Preecha os campos com o período desejado.<br />"
            resultado = False
        Else
            Try
                Convert.ToDateTime(txtDtInicio.Text)
                Convert.ToDateTime(txtDtFim.Text)
            Catch objExc As Exception
                msg = "- Formato de data informado é inválido.(dd/mm/aaaa)<br />"
                resultado = False
            End Try
        End If

        If ddlUsuario.SelectedItem.Text = "" Then
            msg &= "- Campo Usuário.<br />"
            resultado = False
        End If
        lblMsg.Text = msg
        Return resultado
    End Function
    Private Sub DataGrid1_EditCommand(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.EditCommand
        Dim objcrypto As New Criptografia
        ' Cell 0 is taken as the process ID. It is kept in session and also sent, encrypted, in
        ' the query string of the popup.
        Session("IDProc") = e.Item.Cells(0).Text
        Dim Script As String = "<script> window.open('../Consultas/AndamentoAdmin.aspx?idprocesso=" & objcrypto.CriptografarURL(e.Item.Cells(0).Text, "<CHAVE_URL>")
        Script &= "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        ' Response.Write puts the script before the page markup, so the window opens when the
        ' response loads.
        Response.Write(Script)
    End Sub

    ''' <summary>
    ''' Rebuilds the whole query from the current state of every filter control.
    ''' </summary>
    Private Sub btnPesquisar_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnPesquisar.Click

        GerarRelatorio()

    End Sub

    ''' <summary>
    ''' Changing the order runs the full query again, not just a re-sort of the grid's rows.
    ''' </summary>
    Protected Sub ddlOrdenar_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlOrdenar.SelectedIndexChanged
        GerarRelatorio()
    End Sub

End Class
