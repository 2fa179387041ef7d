' Code-behind for a document register page that lists documents by type in a paged grid behind
' five tab-style buttons, and saves new documents through CLSSCPE.Documento. Page_Load checks the
' session, fills the type and department dropdowns, and opens on type 1. The user id stays in
' lblIDUsuario and the current tab's type in lblIDTipo between postbacks. Every tab click, save,
' page change and edit goes through ChecaPermissaoUsuario, which tests that id against hard-coded
' lists. Restyling always calls VoltaBotoes before highlighting one button.
Imports System.Web.UI.WebControls

Public Class ControleDeDocumentos
    Inherits System.Web.UI.Page


#Region " Código gerado pelo Web Form Designer "

    Private designerPlaceholderDeclaration As System.Object

    'Esta chamada é exigida pelo Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: O Web Form Designer requer esta chamada de método
        'Não o modifique com o editor de códigos.
        InitializeComponent()
    End Sub

#End Region
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' A postback with no session user clears the page, writes the expiry notice and calls
        ' Response.End, so no click handler runs for that request.
        If Page.IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If

        'Proteção para garantir que as chamadas abaixo sejam executados 
        'apenas uma vez: carregamento da página (GET)
        If Not Page.IsPostBack Then


            ' On a first GET without a session the same notice is written, but Response.End is not
            ' called, so the request finishes with the controls already removed.
            If Not Session("User") Is Nothing Then

                ' The session user is copied into a label so later postbacks read the id from the
                ' label, not from Session.
                lblIDUsuario.Text = Session("User")

                CarregaTipoDocumento()

                CarregaSecretarias()

                ' Now is converted to a string in the current culture, and btnSalvar_Click later
                ' parses that same text with Convert.ToDateTime.
                txtData.Text = Now

                ' The page opens on type 1. lblIDTipo records it so paging rebinds the same type.
                PopulaDocumentos("1")
                lblIDTipo.Text = "1"

                VoltaBotoes()

                btnOficios.Attributes.Add("style", "background-color:#cccccc; border-bottom:solid 1px #ccc;")

            Else
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If

    End Sub


    ''' <summary>
    ''' Looks up the user's prefeitura id and binds its forum list to ddlOrgao. No DataValueField is
    ''' set, so each item's value falls back to its text, and btnSalvar_Click passes the forum name
    ''' as ddlOrgao.SelectedValue.
    ''' </summary>
    Private Sub CarregaSecretarias()
        Dim objF As New CLSSCPE.Forum
        Dim pre As Integer
        Dim objPre As New CLSSCPE.Prefeitura()
        pre = objPre.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        ddlOrgao.DataSource = objF.ListarForum(pre, 0)
        ddlOrgao.DataTextField = "NomeForum"
        ddlOrgao.DataBind()
    End Sub

    ''' <summary>
    ''' Rebinds dgDocumentos to the documents of one type, given as "1" to "5". Any other string
    ''' matches no case, so no new source is assigned before DataBind.
    ''' </summary>
    Sub PopulaDocumentos(ByVal TpDocumento As String)
        Dim objT As New CLSSCPE.Documento

        Select Case TpDocumento
            Case "1"

                Me.dgDocumentos.DataSource = objT.ListaDocumentosPorTipo(1).TbTipoDocumento
            Case "2"

                Me.dgDocumentos.DataSource = objT.ListaDocumentosPorTipo(2).TbTipoDocumento
            Case "3"

                Me.dgDocumentos.DataSource = objT.ListaDocumentosPorTipo(3).TbTipoDocumento
            Case "4"

                Me.dgDocumentos.DataSource = objT.ListaDocumentosPorTipo(4).TbTipoDocumento
            Case "5"

                Me.dgDocumentos.DataSource = objT.ListaDocumentosPorTipo(5).TbTipoDocumento
        End Select

        Me.dgDocumentos.DataBind()

        ' Items.Count is the number of rows rendered for the current page. When it is zero, the
        ' grid is hidden and a message is shown in its place.
        If Me.dgDocumentos.Items.Count <= 0 Then
            Me.dgDocumentos.Visible = False
            Me.lblMsg.Text = "<br /><br /><br /><br />Não existe nenhum documento cadastrado"
        Else
            Me.dgDocumentos.Visible = True
            Me.lblMsg.Text = ""

        End If
    End Sub

    ''' <summary>
    ''' Grid page-change handler. It sets the new page index and then rebinds using the type kept in
    ''' lblIDTipo, so the page moves within the tab that is already open.
    ''' </summary>
    Public Sub AlteraPagina(ByVal sender As Object, ByVal e As DataGridPageChangedEventArgs)

        Me.dgDocumentos.CurrentPageIndex = e.NewPageIndex
        Call PopulaDocumentos(Me.lblIDTipo.Text)

    End Sub

    ''' <summary>
    ''' Binds the document types, with IDTipo as the value and Documento as the text.
    ''' </summary>
    Sub CarregaTipoDocumento()
        Dim objT As New CLSSCPE.Documento

        Me.ddlTipoDocumento.DataSource = objT.ListaTiposDocumentos()
        Me.ddlTipoDocumento.DataMember = "TbTipoDocumento"
        Me.ddlTipoDocumento.DataTextField = "Documento"
        Me.ddlTipoDocumento.DataValueField = "IDTipo"

        Me.ddlTipoDocumento.DataBind()
        ' The blank item is added after DataBind, so it is first and unselected by default.
        ' btnSalvar_Click then fails to convert its empty value to an Integer, and that error is
        ' reported through its generic error message.
        Me.ddlTipoDocumento.Items.Insert(0, "")
    End Sub

    ''' <summary>
    ''' Resets all five tab buttons to the unselected style. Callers must run it before highlighting
    ''' one button, or their highlight would be overwritten.
    ''' </summary>
    Sub VoltaBotoes()
        btnOficios.Attributes.Add("style", "background-color:#fff; border-bottom:solid 1px black;")
        btnMemorandos.Attributes.Add("style", "background-color:#fff; border-bottom:solid 1px black;")
        btnCirculares.Attributes.Add("style", "background-color:#fff; border-bottom:solid 1px black;")
        btnRequisicoes.Attributes.Add("style", "background-color:#fff; border-bottom:solid 1px black;")
        btnOrdensDeServicos.Attributes.Add("style", "background-color:#fff; border-bottom:solid 1px black;")
    End Sub

    ''' <summary>
    ''' Returns True only when the id text in lblIDUsuario exactly equals one of the strings listed
    ''' for the type. For example, "44" passes every type and "13" passes only types 1 and 2. For a
    ''' Tipo outside 1 to 5 no branch returns, so the Boolean default False comes back.
    ''' </summary>
    Function ChecaPermissaoUsuario(ByVal Tipo As Integer) As Boolean

        'Oficios e Memorandos
        If Tipo = 1 Or Tipo = 2 Then
            ' Types 1 and 2 share one long list of ids. The comparison is between strings, so
            ' "013" would not match "13".
            If lblIDUsuario.Text = "13" Or lblIDUsuario.Text = "14" Or lblIDUsuario.Text = "17" Or _
lblIDUsuario.Text = "18" Or lblIDUsuario.Text = "19" Or lblIDUsuario.Text = "20" Or _
lblIDUsuario.Text = "95" Or lblIDUsuario.Text = "101" Or lblIDUsuario.Text = "89" Or _
lblIDUsuario.Text = "81" Or lblIDUsuario.Text = "94" Or lblIDUsuario.Text = "60" Or lblIDUsuario.Text = "61" Or _
lblIDUsuario.Text = "40" Or lblIDUsuario.Text = "37" Or lblIDUsuario.Text = "36" Or _
lblIDUsuario.Text = "35" Or lblIDUsuario.Text = "106" Or lblIDUsuario.Text = "100" Or _
lblIDUsuario.Text = "107" Or lblIDUsuario.Text = "102" Or lblIDUsuario.Text = "96" Or lblIDUsuario.Text = "93" Or _
lblIDUsuario.Text = "92" Or lblIDUsuario.Text = "104" Or lblIDUsuario.Text = "64" Or lblIDUsuario.Text = "44" Or _
lblIDUsuario.Text = "86" Or lblIDUsuario.Text = "68" Or lblIDUsuario.Text = "42" Or lblIDUsuario.Text = "23" Or _
lblIDUsuario.Text = "11" Then

                Return True
            Else

                Return False
            End If

            'Circulares - permissão apenas para os relacionados abaixo
        ElseIf Tipo = 3 Then

            If lblIDUsuario.Text = "44" Or lblIDUsuario.Text = "23" Or lblIDUsuario.Text = "11" Then
                Return True
            Else

                Return False

            End If

            'Requisições
        ElseIf Tipo = 4 Then

            If lblIDUsuario.Text = "44" Or lblIDUsuario.Text = "23" Or lblIDUsuario.Text = "11" Then
                Return True
            Else

                Return False

            End If

            'Ordens de Serviço
        ElseIf Tipo = 5 Then

            If lblIDUsuario.Text = "44" Or lblIDUsuario.Text = "23" Or lblIDUsuario.Text = "11" Then

                Return True
            Else

                Return False

            End If
        End If



    End Function

    ''' <summary>
    ''' Each tab handler checks permission for its own type and then rebinds, records the type,
    ''' resets the styles and highlights itself. When permission is denied, only Label1 changes and
    ''' the grid keeps the previous tab.
    ''' </summary>
    Private Sub btnOficios_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOficios.Click

        If ChecaPermissaoUsuario(1) Then

            PopulaDocumentos("1")
            Me.lblIDTipo.Text = "1"
            VoltaBotoes()
            btnOficios.Attributes.Add("style", "background-color:#cccccc; border-bottom:solid 1px #ccc;")
        Else
            Label1.Text = "Acesso não permitido."
        End If
    End Sub

    Private Sub btnMemorandos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMemorandos.Click

        If ChecaPermissaoUsuario(2) Then

            PopulaDocumentos("2")
            Me.lblIDTipo.Text = "2"
            VoltaBotoes()
            btnMemorandos.Attributes.Add("style", "background-color:#cccccc; border-bottom:solid 1px #ccc;")
        Else
            Label1.Text = "Acesso não permitido."
        End If
    End Sub

    Private Sub btnCirculares_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCirculares.Click

        If ChecaPermissaoUsuario(3) Then
            PopulaDocumentos("3")
            Me.lblIDTipo.Text = "3"
            VoltaBotoes()
            btnCirculares.Attributes.Add("style", "background-color:#cccccc; border-bottom:solid 1px #ccc;")
        Else
            Label1.Text = "Acesso não permitido."
        End If
    End Sub

    Private Sub btnRequisicoes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRequisicoes.Click

        If ChecaPermissaoUsuario(4) Then
            PopulaDocumentos("4")
            Me.lblIDTipo.Text = "4"
            VoltaBotoes()
            btnRequisicoes.Attributes.Add("style", "background-color:#cccccc; border-bottom:solid 1px #ccc;")
        Else
            Label1.Text = "Acesso não permitido."
        End If

    End Sub

    Private Sub btnOrdensDeServicos_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOrdensDeServicos.Click

        If ChecaPermissaoUsuario(5) Then
            PopulaDocumentos("5")
            Me.lblIDTipo.Text = "5"
            VoltaBotoes()
            btnOrdensDeServicos.Attributes.Add("style", "background-color:#cccccc; border-bottom:solid 1px #ccc;")
        Else
            Label1.Text = "Acesso não permitido."
        End If

    End Sub

    Private Sub btnSalvar_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnSalvar.Click

        Try
            ' The selected value is a string and is converted to Integer implicitly when passed to
            ' ChecaPermissaoUsuario.
            If ChecaPermissaoUsuario(ddlTipoDocumento.SelectedItem.Value) Then

                ' dataTeste is only a parse check. A bad date throws here, before anything is
                ' saved, and the handler below catches it.
                Dim dataTeste As DateTime = Convert.ToDateTime(txtData.Text)

                Dim objD As New CLSSCPE.Documento

                ' AdicionaDocumento's return value is shown as the document number in the success
                ' message.
                Me.lblSucesso.Text = ddlTipoDocumento.SelectedItem.Text + " Nº " + objD.AdicionaDocumento(ddlTipoDocumento.SelectedItem.Value, txtData.Text, txtAssunto.Text, Convert.ToInt32(lblIDUsuario.Text), txtDestinatario.Text, txtAndamento.Text, txtReferencia.Text, txtRecebido.Text, ddlOrgao.SelectedValue).ToString() + " adicionado(a) com sucesso."
                Me.Label1.Text = ""
                ' Rebinds the grid to the type just saved and makes its tab the active one.
                Call PopulaDocumentos(ddlTipoDocumento.SelectedItem.Value)
                Me.lblIDTipo.Text = ddlTipoDocumento.SelectedItem.Value
                VoltaBotoes()
                ' Highlights the tab that matches the saved type, in the same way as the tab
                ' handlers do.
                Select Case Me.lblIDTipo.Text
                    Case "1" : btnOficios.Attributes.Add("style", "background-color:#cccccc; border-bottom:solid 1px #ccc;")
                    Case "2" : btnMemorandos.Attributes.Add("style", "background-color:#cccccc; border-bottom:solid 1px #ccc;")
                    Case "3" : btnCirculares.Attributes.Add("style", "background-color:#cccccc; border-bottom:solid 1px #ccc;")
                    Case "4" : btnRequisicoes.Attributes.Add("style", "background-color:#cccccc; border-bottom:solid 1px #ccc;")
                    Case "5" : btnOrdensDeServicos.Attributes.Add("style", "background-color:#cccccc; border-bottom:solid 1px #ccc;")
                End Select
                ' SelectedIndex -1 clears the selection, so the dropdown shows its first item, the
                ' blank one, again.
                Me.ddlTipoDocumento.SelectedIndex = -1
                Me.txtData.Text = Now
                Me.txtDestinatario.Text = ""
                Me.txtAssunto.Text = ""
                Me.txtAndamento.Text = ""
                Me.txtRecebido.Text = ""
                Me.txtReferencia.Text = ""
                Me.txtData.Text = Now
            Else
                Me.Label1.Text = "Usuário não possui permissão para incluir o documento."
            End If
        Catch ex As Exception

            Me.lblSucesso.Text = ""

            ' Tells the date error apart only by its exact Portuguese message text, so any other
            ' text falls through to the generic message.
            If ex.Message = "Seqüência não foi reconhecida como DateTime válido." Then
                Me.Label1.Text = "Campo Data está em um formato inválido."
            Else
                Me.Label1.Text = "Desculpe, ocorreu algum problema. Entre em contato com o administrador do Sistema. <br />Detalhes:" & ex.Message
            End If

        End Try

    End Sub

    Private Sub btnVoltar_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnVoltar.Click
        Response.Redirect("../Processos.aspx")
    End Sub

    Private Sub Linkbutton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton5.Click
        Dim cr As New CLSSCPE.Criptografia
        ' Writes a script that opens a small popup for CadForumN.aspx, passing the user id
        ' encrypted through CriptografarURL.
        Dim novoProcesso As String = "<script> window.open('../Processos/CadForumN.aspx?iduser=" & cr.CriptografarURL(lblIDUsuario.Text, "CHAVE_URL")
        novoProcesso += "', '', 'height=178, width=550, top=10, left=2, scrollbars=no, resizable=no')</script>"
        Response.Write(novoProcesso)
    End Sub

    Private Sub Linkbutton18_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Linkbutton18.Click
        ' Reloads ddlOrgao so departments added since the page was first loaded appear in the
        ' list.
        Call CarregaSecretarias()
    End Sub

    Private Sub dgDocumentos_UpdateCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles dgDocumentos.UpdateCommand

        ' Cells 0 and 1 of the clicked row hold the document id and its type id, and the type id
        ' is converted to Integer for the permission check.
        Dim id_tipo As String = e.Item.Cells(1).Text

        If ChecaPermissaoUsuario(id_tipo) Then

            Dim idDoc As String = e.Item.Cells(0).Text
            Dim cr As New CLSSCPE.Criptografia
            ' Both ids are encrypted before they are placed in the query string of the edit page.
            Response.Redirect("AlterarDocumentos.aspx?iduser=" & cr.CriptografarURL(lblIDUsuario.Text, "CHAVE_URL") & "&iddoc=" & cr.CriptografarURL(idDoc, "CHAVE_URL"))
        Else
            Label1.Text = "Acesso não permitido para alteração."
        End If

    End Sub

End Class
