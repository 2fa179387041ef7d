Imports CLSSCPE
Imports System.Web.UI.WebControls

''' <summary>
''' The page keeps its state in two labels. lblIDUsuario holds the session user id and lblIDArquivo
''' holds the session "dtpublicacao" value. Both are filled only on the first request, and every
''' handler below reads these labels rather than the session.
''' </summary>
Public Class DetalheArquivoPublicacoes
    Inherits System.Web.UI.Page

#Region " Código gerado pelo Web Form Designer "

    'Esta chamada é exigida pelo Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'Declaração exigida pelo Web Form Designer.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Init
        'CODEGEN: O método a seguir é necessário para o Web Form Designer
        'Não o modifique com o editor de códigos.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' On a postback with no session user, the controls are cleared and the message is written.
        ' Response.End then stops the request, so no control event handler runs after it.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        ' This runs on the first request only. With a user, it copies the session values into the
        ' labels and binds the grid. Without one, it clears the page and leaves only the expiry
        ' message.
        If (Not IsPostBack) Then
            If Not Session("User") Is Nothing Then
                lblIDUsuario.Text = Session("User")
                lblIDArquivo.Text = Session("dtpublicacao")
                PopulaGridPublicacao()
            Else
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    ''' <summary>
    ''' The grid is re-queried on each call. It looks up the user's prefeitura id, asks
    ''' ImportaPublicacao for the file's details filtered by that id and ordered by ddlOrdem, and
    ''' binds the result. Convert.ToInt32 throws if lblIDUsuario holds a non-numeric value such as
    ''' an empty string.
    ''' </summary>
    Private Sub PopulaGridPublicacao()
        Dim IDPref As Integer
        Dim objPublicacao As CLSSCPE.ImportaPublicacao
        Dim dsPublicacao As CLSSCPE.DsDetalheArquivo
        Dim pref As New CLSSCPE.Prefeitura
        IDPref = pref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        dsPublicacao = New CLSSCPE.DsDetalheArquivo
        objPublicacao = New CLSSCPE.ImportaPublicacao

        ' lblIDArquivo.Text is passed as text. ddlOrdem.SelectedValue must be an integer string,
        ' or Convert.ToInt32 throws.
        dsPublicacao = objPublicacao.ListarDetalhesArquivo(lblIDArquivo.Text, IDPref, Convert.ToInt32(ddlOrdem.SelectedValue))
        GridPublicacao.DataSource = dsPublicacao
        ' DataMember picks which table of the returned dataset the grid renders.
        GridPublicacao.DataMember = "TbDetalhesArquivoPublicacaoJU"
        GridPublicacao.DataBind()
    End Sub

    ''' <summary>
    ''' The page index must be set before rebinding, so that DataBind renders the requested page of
    ''' the freshly queried data.
    ''' </summary>
    Public Sub AlteraPagina(ByVal sender As Object, _
        ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs)
        GridPublicacao.CurrentPageIndex = e.NewPageIndex
        PopulaGridPublicacao()
    End Sub

    ''' <summary>
    ''' Keeps a list of checked row keys in ViewState under "arr_" plus the checkbox id, syncing it
    ''' with the current page's checkboxes so selections survive paging. Example: the stored list is
    ''' {5, 9} and the page shows keys 9 (unchecked) and 12 (checked). The list becomes {5, 12}, and
    ''' 5 stays because it is not on this page.
    ''' </summary>
    Public Sub SalvaCheck(ByVal Nome_Check As String, ByVal DataGrid As System.Web.UI.WebControls.DataGrid)
        Dim Item As System.Web.UI.WebControls.DataGridItem
        Dim Check As System.Web.UI.WebControls.CheckBox
        Dim IDGrid As Integer
        Dim Selecionado As Boolean

        Dim Array As ArrayList = CType(ViewState("arr_" & Nome_Check), ArrayList)

        'se Array vier vazio, cria um novo
        If IsNothing(Array) Then Array = New ArrayList()

        'Começo - adaptação do work-around

        For Each Item In DataGrid.Items
            Check = CType(Item.FindControl(Nome_Check), System.Web.UI.WebControls.CheckBox)

            If Not IsNothing(Check) Then
                ' An item with a negative index maps to key 0 instead of indexing DataKeys.
                If Item.ItemIndex < 0 Then
                    IDGrid = 0
                Else
                    IDGrid = Convert.ToInt32(DataGrid.DataKeys(Item.ItemIndex)) 'pega o valor do id do índice
                End If

                ' ArrayList.Contains compares boxed Integers by value. The remove/add pair below
                ' keeps each key in the list at most once.
                Selecionado = Array.Contains(IDGrid)
                'remove se estiver na lista e o item do grid não está selecionado
                If Selecionado And Not Check.Checked Then
                    Array.Remove(IDGrid)
                ElseIf Not Selecionado And Check.Checked Then
                    'adiciona se não estiver na lista e o item do grid está selecionado.
                    Array.Add(IDGrid)
                End If
            End If
        Next

        ' The list is written back under the same key, so the next postback sees this page's
        ' changes.
        ViewState("arr_" & Nome_Check) = Array

    End Sub

    ''' <summary>
    ''' Reverses SalvaCheck after a rebind by checking each row whose key is in the stored list. It
    ''' never unchecks a box, and it should run after DataBind so Items and DataKeys belong to the
    ''' page being shown.
    ''' </summary>
    Public Sub RecuperaCheck(ByVal Nome_Check As String, ByVal DataGrid As System.Web.UI.WebControls.DataGrid)
        Dim Item As System.Web.UI.WebControls.DataGridItem
        Dim Check As System.Web.UI.WebControls.CheckBox
        Dim IDGrid As Integer

        Dim Array As ArrayList = CType(ViewState("arr_" & Nome_Check), ArrayList)

        If IsNothing(Array) Then
            Array = New ArrayList()
        Else
            Array.Sort() 'pra poder se dar bem com o search
        End If

        'se o array vier com coisa..
        If Array.Count > 0 Then

            For Each Item In DataGrid.Items
                Check = CType(Item.FindControl(Nome_Check), System.Web.UI.WebControls.CheckBox)

                If Not IsNothing(Check) Then
                    ' DataKeys holds only the keys of the rows on the current page, indexed by
                    ' ItemIndex.
                    IDGrid = Convert.ToInt32(DataGrid.DataKeys(Item.ItemIndex)) 'pega o valor do id do índice
                    If Array.Contains(IDGrid) Then
                        Check.Checked = True
                    End If
                End If
            Next
        End If

    End Sub

    ''' <summary>
    ''' Returns to the file list page.
    ''' </summary>
    Private Sub ImageButton2_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        Response.Redirect("ArquivoPublicacoes.aspx?lk=2")
    End Sub

    ''' <summary>
    ''' EditCommand serves as the "read" action. It logs an audit entry naming cell 1 and opens
    ''' LerPublicacaoImportada in a popup. In this grid, cell 0 holds the detail id and cell 2 the
    ''' process number, as the update and cancel handlers also assume.
    ''' </summary>
    Private Sub GridPublicacao_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridPublicacao.EditCommand

        Dim objCriptografia As New Criptografia
        Dim objAuditoria As Auditoria
        Dim id As Integer
        objAuditoria = New Auditoria
        Dim objPrefeitura As New CLSSCPE.Prefeitura
        id = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        objAuditoria.RegistrarAcaoEfetuada(id, "USUÁRIO LEU PUBLICAÇÃO DE " & e.Item.Cells(1).Text, Convert.ToInt32(lblIDUsuario.Text))
        Dim str As String

        ' Each query value is encrypted with CriptografarURL under the same key name, so the
        ' target page must decrypt with that key.
        str = "<script> window.open('LerPublicacaoImportada.aspx?iduser=" & objCriptografia.CriptografarURL(lblIDUsuario.Text, "CHAVE_CRIPTOGRAFIA") & "&iddetalhe=" & objCriptografia.CriptografarURL(e.Item.Cells(0).Text, "CHAVE_CRIPTOGRAFIA")

        str = str & "&processo=" & objCriptografia.CriptografarURL(e.Item.Cells(2).Text, "CHAVE_CRIPTOGRAFIA")

        str = str & "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=no')</script>"
        ' The script is written straight into the response during event handling, so it is emitted
        ' ahead of the page's rendered markup.
        Response.Write(str)
    End Sub

    ''' <summary>
    ''' UpdateCommand redirects in the same window to the edit page. It passes the encrypted file
    ''' value, the detail id from cell 0 and the process number from cell 2.
    ''' </summary>
    Private Sub GridPublicacao_UpdateCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridPublicacao.UpdateCommand
        Dim objCriptografia As New Criptografia

        Response.Redirect("AlterarPublicacaoImportada.aspx?dtpublicacao=" & objCriptografia.CriptografarURL(lblIDArquivo.Text, "CHAVE_CRIPTOGRAFIA") _
        & "&iddetalhe=" & objCriptografia.CriptografarURL(e.Item.Cells(0).Text, "CHAVE_CRIPTOGRAFIA") _
        & "&processo=" & objCriptografia.CriptografarURL(e.Item.Cells(2).Text, "CHAVE_CRIPTOGRAFIA"))

    End Sub

    ''' <summary>
    ''' Re-queries so the new ordering applies. CurrentPageIndex is left unchanged.
    ''' </summary>
    Private Sub ddlOrdem_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ddlOrdem.SelectedIndexChanged
        PopulaGridPublicacao()
    End Sub

    ''' <summary>
    ''' Logs the action, then opens the print page for the whole file. Only the user id and file
    ''' value are passed, so selected rows play no part.
    ''' </summary>
    Private Sub lkbImprimir_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lkbImprimir.Click
        Dim objAuditoria As New Auditoria
        Dim objCriptografia As Criptografia
        Dim id As Integer
        Dim objPrefeitura As New CLSSCPE.Prefeitura
        id = objPrefeitura.PegaIDPrefeituraPorUsuario(CInt(lblIDUsuario.Text))
        objAuditoria.RegistrarAcaoEfetuada(id, "USUÁRIO CLICOU EM IMPRIMIR TODAS AS PUBLICAÇÕES", Convert.ToInt32(lblIDUsuario.Text))
        objCriptografia = New Criptografia
        Dim str As String
        str = "<script> window.open('ImprimirPublicacaoImportada.aspx?iduser=" & objCriptografia.CriptografarURL(lblIDUsuario.Text, "CHAVE_CRIPTOGRAFIA") & "&dtpublicacao=" & objCriptografia.CriptografarURL(lblIDArquivo.Text, "CHAVE_CRIPTOGRAFIA")
        str = str & "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=no')</script>"
        Response.Write(str)
    End Sub

    ''' <summary>
    ''' CancelCommand serves to show a process's progress. It resolves the process by the number in
    ''' cell 2 within the user's prefeitura.
    ''' </summary>
    Private Sub GridPublicacao_CancelCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridPublicacao.CancelCommand
        Dim IDPref As Integer
        Dim Prefeitura As New CLSSCPE.Prefeitura
        IDPref = Prefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        Dim Processo As New CLSSCPE.ProcessoJudicial
        Dim IDProcesso As Integer = Processo.PegaIDProcessoJudicPorNumero(IDPref, e.Item.Cells(2).Text)
        ' A result of 0 means the process was not found. In that case the error message is shown
        ' instead of opening the popup.
        If IDProcesso <> 0 Then
            lblMsg.Text = ""
            Dim objCriptografia As Criptografia
            objCriptografia = New Criptografia
            Dim str As String
            str = "<script> window.open('AndamentoJudicial.aspx?idprocesso=" & objCriptografia.CriptografarURL(IDProcesso.ToString(), "CHAVE_CRIPTOGRAFIA")
            str = str & "&iduser=" & objCriptografia.CriptografarURL(lblIDUsuario.Text, "CHAVE_CRIPTOGRAFIA")
            str = str & "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=no')</script>"
            Response.Write(str)
        Else
            lblMsg.Text = "Processo Judicial Não Localizado."
        End If
    End Sub

    ''' <summary>
    ''' ItemCreated fires each time an item is built, including when the grid is rebuilt on
    ''' postback, so the onclick attributes are attached again every time.
    ''' </summary>
    Private Sub GridPublicacao_ItemCreated(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles GridPublicacao.ItemCreated
        If (e.Item.ItemType = ListItemType.Header) Then
            Dim Check As System.Web.UI.WebControls.CheckBox = CType(e.Item.FindControl("ckHeader"), System.Web.UI.WebControls.CheckBox)

            If Not IsNothing(Check) Then
                ' Clicking the header checkbox calls selecionarTodos with itself.
                Check.Attributes.Add("onclick", "selecionarTodos(this);")
            End If
        End If

        If (e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem) Then
            Dim CheckItem As System.Web.UI.WebControls.CheckBox = CType(e.Item.FindControl("ckItem"), System.Web.UI.WebControls.CheckBox)

            If Not IsNothing(CheckItem) Then
                ' Clicking any row checkbox calls desselecionarTodos.
                CheckItem.Attributes.Add("onclick", "desselecionarTodos();")
            End If
        End If
    End Sub

    Private Sub GridPublicacao_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles GridPublicacao.PageIndexChanged
        GridPublicacao.CurrentPageIndex = e.NewPageIndex
        PopulaGridPublicacao()
    End Sub

    ''' <summary>
    ''' Writes the text in txtObservacoesLote into every checked row on the current page, using cell
    ''' 0 as the detail id. The ViewState list from SalvaCheck is not consulted, so checks on other
    ''' pages are ignored.
    ''' </summary>
    Private Sub Imagebutton1_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles Imagebutton1.Click
        If txtObservacoesLote.Text <> "" Then
            Dim objPublicacao As New CLSSCPE.ImportaPublicacao
            Dim DataGridItem As System.Web.UI.WebControls.DataGridItem
            Dim cbo As System.Web.UI.WebControls.CheckBox
            Dim objAuditoria As CLSSCPE.Auditoria
            Dim objPrefeitura As CLSSCPE.Prefeitura
            Dim dtPub As String = ""
            For Each DataGridItem In GridPublicacao.Items
                If (DataGridItem.ItemType = ListItemType.Item) Or (DataGridItem.ItemType = ListItemType.AlternatingItem) Then
                    cbo = CType(DataGridItem.FindControl("ckItem"), System.Web.UI.WebControls.CheckBox)
                    If cbo.Checked Then
                        objPublicacao.AlterarDetalhesArquivoPublicacao(Convert.ToInt32(DataGridItem.Cells(0).Text), txtObservacoesLote.Text)
                        ' dtPub ends up with cell 1 of the last checked row, which is used in the
                        ' audit text. With nothing checked it stays "", yet the success message is
                        ' still shown and the audit entry still logged.
                        dtPub = DataGridItem.Cells(1).Text
                    End If
                End If
            Next

            lblMsg.Text = "A observação foi inclusa com sucesso."
            txtObservacoesLote.Text = ""
            objAuditoria = New CLSSCPE.Auditoria
            objPrefeitura = New CLSSCPE.Prefeitura
            Dim id As Integer
            id = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
            objAuditoria.RegistrarAcaoEfetuada(id, "USUÁRIO INCLUIU OBSERV. EM LOTE DAS PUBLICAÇÕES DO DIA " & dtPub, Convert.ToInt32(lblIDUsuario.Text))

        Else
            lblMsg.Text = "Favor digite a observação a ser incluída nas publicações."
        End If


    End Sub

    ''' <summary>
    ''' Emails the recipient in txtEmail a link to the whole file's publications. The audit entry is
    ''' logged before sending, so a failed send still leaves that entry.
    ''' </summary>
    Private Sub Linkbutton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Linkbutton1.Click
        Try
            If txtEmail.Text <> "" Then

                lblMsg.Text = ""
                'Esvazio o campo da label para não acusar de solicitado paralelamente
                Dim objCriptografia As New Criptografia
                Dim objAuditoria As New Auditoria
                Dim id As Integer
                Dim objPrefeitura As New CLSSCPE.Prefeitura
                id = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
                objAuditoria.RegistrarAcaoEfetuada(id, "USUÁRIO ENVIOU PUBLICAÇÃO PARA: " & txtEmail.Text, Convert.ToInt32(lblIDUsuario.Text))
                Dim Link As String
                ' The user id and file value are encrypted so the linked page can recover them
                ' with the same key.
                Link = "https://www.portal.example/GPM/JU/Consultas/EnviarPublicacaoImportada.aspx?iduser=" & objCriptografia.CriptografarURL(lblIDUsuario.Text, "CHAVE_CRIPTOGRAFIA") & "&dtpublicacao=" & objCriptografia.CriptografarURL(lblIDArquivo.Text, "CHAVE_CRIPTOGRAFIA")

                ' The body is HTML with <br /> breaks, which matches the Html body format set in
                ' EnviarPorSmtp.
                Dim strbuilder As String = "Prezado sr(a), você está recebendo publicações, clique no link abaixo para ter acesso a elas: <br />"
                strbuilder += Link
                strbuilder &= "<br /> Antes de imprimir, pense em sua responsabilidade com o MEIO AMBIENTE."
                strbuilder &= "<br /> Este é um e-mail automático, por favor não responda."
                EnviarPorSmtp(strbuilder, txtEmail.Text)
                lblMsg.Text = "Publicações enviadas."
            Else
                lblMsg.Text = "Favor informe o e-mail."
            End If
        Catch ex As Exception
            ' Any exception from the lookup, the audit or the send ends here with one generic
            ' message.
            lblMsg.Text = "Não foi possível enviar as publicações."
        End Try

    End Sub

    ''' <summary>
    ''' Sends the same message through a CDO Message using its default configuration. The text is
    ''' assigned to HTMLBody, so it is treated as HTML.
    ''' </summary>
    Public Sub EnviarPorCDO(ByVal Mensagem As String, ByVal Destino As String)
        Dim objEmail As New CDO.Message
        With objEmail
            .From = "noreply@portal.example"
            .To = Destino
            .Subject = "Publicações"
            .HTMLBody = Mensagem
            .Send()
        End With
    End Sub

    ''' <summary>
    ''' Configures CDO through the MailMessage fields. In CDO, sendusing 2 sends over a network SMTP
    ''' port and smtpauthenticate 1 is basic authentication, with the password read from AppSettings
    ''' "SenhaSmtp".
    ''' </summary>
    Public Sub EnviarPorSmtp(ByVal Mensagem As String, ByVal Destino As String)
        Dim objMail As New System.Web.Mail.MailMessage
        objMail.Fields("http://schemas.microsoft.com/cdo/configuration/smtpserver") = "smtp.portal.example"
        objMail.Fields("http://schemas.microsoft.com/cdo/configuration/smtpserverport") = 25
        objMail.Fields("http://schemas.microsoft.com/cdo/configuration/sendusing") = 2
        objMail.Fields("http://schemas.microsoft.com/cdo/configuration/smtpauthenticate") = 1
        objMail.Fields("http://schemas.microsoft.com/cdo/configuration/sendusername") = "contato@portal.example"
        objMail.Fields("http://schemas.microsoft.com/cdo/configuration/sendpassword") = ConfigurationManager.AppSettings("SenhaSmtp")

        With objMail
            .To = Destino
            .From = "contato@portal.example"
            .Subject = "Publicações"
            .Body = Mensagem
            .BodyFormat = System.Web.Mail.MailFormat.Html
        End With

        System.Web.Mail.SmtpMail.SmtpServer = "localhost"
        ' A send failure throws to the caller, which Linkbutton1_Click reports through lblMsg.
        System.Web.Mail.SmtpMail.Send(objMail)
    End Sub


    ''' <summary>
    ''' Hands the message and destination to EnvioSMS.EnviarPublicacao unchanged.
    ''' </summary>
    Public Sub EnviarPorEnvioSMS(ByVal Mensagem As String, ByVal Destino As String)
        Dim s As New CLSSCPE.EnvioSMS
        s.EnviarPublicacao(Mensagem, Destino)
    End Sub


    ''' <summary>
    ''' Reloads the grid with the current ordering and page index.
    ''' </summary>
    Private Sub Imagebutton3_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles Imagebutton3.Click
        PopulaGridPublicacao()
    End Sub
End Class
