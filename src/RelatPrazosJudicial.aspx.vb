' Builds a report of judicial process deadlines for the logged-in user's prefeitura over a date
' range. On the first request, Page_Load reads the user id from the session and looks up that
' user's login and prefeitura id into labels that later handlers read back. The search button
' checks both dates and then calls GeraRelatorio, which fetches the dataset and binds it to
' DataGrid1. Changing the sort order rebuilds the report, and a row's edit command opens a detail
' popup.
Partial Public Class NovoRelat15
    Inherits System.Web.UI.Page

#Region " Código gerado pelo Web Form Designer "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'NOTE: The following placeholder declaration is required by the Web Form Designer.
    'Do not delete or move it.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' On a postback with no session user, the page is emptied, a message is written and
        ' Response.End stops the request, so no click handler runs.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        Dim objPrefeitura As CLSSCPE.Prefeitura
        Dim objUsuario As CLSSCPE.Usuario
        If IsPostBack = False Then
            If Not Session("User") Is Nothing Then
                objPrefeitura = New CLSSCPE.Prefeitura
                objUsuario = New CLSSCPE.Usuario
                lblIDUser.Text = Session("User").ToString
                lblLogin.Text = objUsuario.PegaLoginUsuario(Convert.ToInt32(lblIDUser.Text))
                'verifica a prefeitura
                lblIDPrefeitura.Text = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUser.Text))
                ' Prefeitura id 3 shows column 7 with column 6 hidden; every other id keeps column
                ' 7 hidden.
                If lblIDPrefeitura.Text <> "3" Then
                    DataGrid1.Columns(7).Visible = False
                Else
                    DataGrid1.Columns(7).Visible = True
                    DataGrid1.Columns(6).Visible = False

                End If

                imgPrefeitura.ImageUrl = "../" & objPrefeitura.PegaCaminhoBannerPrefeitura(CInt(lblIDPrefeitura.Text))
                ' The summary area stays hidden until GeraRelatorio binds data.
                Resumo.Visible = False
                btnImprimir.Attributes.Add("onclick", "alert('Atenção: Para melhor visualização este relatório deverá ser impresso em modo Paisagem'); window.print();")
                btnFechar.Attributes.Add("OnClick", "fechatudo()")
                txtDtInicio.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")
                txtDtFim.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")

                ' Both dates default to today, so a first search covers a single day.
                txtDtInicio.Text = Today.Date
                txtDtFim.Text = Today.Date

            Else
                ' On a first request without a session, the controls are cleared, so only the
                ' message is rendered.
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
                Exit Sub
            End If
        End If
    End Sub


#Region "Others Sub"
    Private Sub GeraRelatorio()
        Dim PRAZO As CLSSCPE.DsRelatorioPrazoJudicial
        Dim relat As CLSSCPE.Relatorio
        Dim QtdeReg As Integer
        Try
            relat = New CLSSCPE.Relatorio
            PRAZO = New CLSSCPE.DsRelatorioPrazoJudicial

            ' The date fields are passed as raw text, together with the selected ordering value.
            PRAZO = relat.ListarRelatorioPrazoProcJudicial(Convert.ToInt32(lblIDPrefeitura.Text), txtDtInicio.Text, txtDtFim.Text, ddlOrdem.SelectedValue)
            ' The page size is the row count plus one, so all rows fit on a single page. For
            ' example, 40 rows give a page size of 41, and zero rows still give 1.
            QtdeReg = PRAZO.TbProcessoJJU.Count + 1
            DataGrid1.PageSize = QtdeReg
            DataGrid1.DataSource = PRAZO.TbProcessoJJU
            DataGrid1.DataMember = "TbProcessoJJU"
            DataGrid1.DataBind()
            lblDataHora.Text = DateTime.Now.ToString()
            Resumo.Visible = True

        Catch ex As Exception
            ' Rethrow keeps the original stack trace for the caller.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' The function has no declared type, so it returns its Boolean as Object. The result is True
    ''' only when both date fields parse.
    ''' </summary>
    Public Function ValidaFiltros()

        Dim error_msg As String = ""
        Dim tudo_ok As Boolean = True
        Dim dt As Date
        ' The period message appears only when both fields are empty. If just one is empty,
        ' converting "" throws, and the format message is shown instead.
        If txtDtInicio.Text = "" And txtDtFim.Text = "" Then
            error_msg += "- Preecha os campos com o período desejado.<br />"
            tudo_ok = False
        Else
            Try
                dt = Convert.ToDateTime(txtDtInicio.Text)
                dt = Convert.ToDateTime(txtDtFim.Text)
            Catch ex As Exception
                error_msg = "- Formato de data informado é inválido.(dd/mm/aaaa)<br />"
                tudo_ok = False
            End Try

        End If

        ' lblMsg is overwritten on each call, so a passing check clears any earlier message.
        lblMsg.Text = error_msg

        Return tudo_ok

    End Function
#End Region

#Region "Botões"
    Private Sub btnPesquisar_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnPesquisar.Click

        ' IsDate screens both fields first, and ValidaFiltros then parses them again.
        If IsDate(txtDtInicio.Text) And IsDate(txtDtFim.Text) Then
            If ValidaFiltros() Then
                GeraRelatorio()
            End If
        Else
            lblMsg.Text = "Favor preencha os campos de data corretamente."

        End If

    End Sub

    ''' <summary>
    ''' The edit command opens a detail popup. Cell 0 supplies the process id, and both ids are
    ''' passed through CriptografarURL before going into the query string. The script written to the
    ''' response runs in the browser once the postback page loads.
    ''' </summary>
    Private Sub DataGrid1_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.EditCommand
        Dim strTag As String
        'criando tag javascript para abrir a página
        Dim cript As New CLSSCPE.Criptografia
        'nova str
        strTag = "<script> window.open('../Consultas/AndamentoJudicial.aspx?idprocesso=" & cript.CriptografarURL(e.Item.Cells(0).Text, "CHAVE_CRIPTOGRAFIA_PLACEHOLDER")
        strTag += "&iduser=" & cript.CriptografarURL(lblIDUser.Text, "CHAVE_CRIPTOGRAFIA_PLACEHOLDER")
        strTag += "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(strTag)
    End Sub
    ''' <summary>
    ''' Printing happens in the browser through the onclick script added in Page_Load. This server
    ''' handler does nothing.
    ''' </summary>
    Private Sub btnImprimir_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnImprimir.Click

    End Sub
#End Region

    ''' <summary>
    ''' Rebuilds the report with the new ordering and the current date fields, without the search
    ''' button's date checks.
    ''' </summary>
    Protected Sub ddlOrdem_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlOrdem.SelectedIndexChanged
        GeraRelatorio()
    End Sub
End Class
