' Builds a report of judicial processes for the prefecture of the logged-in user, filtered by one
' criterion taken from the form, and opens detail pages for a chosen row. On first load the
' session user id is copied into lblIDUsuario and the user and forum drop-downs are filled. Every
' later method reads that label, maps it to a prefecture id through
' Prefeitura.PegaIDPrefeituraPorUsuario, and passes that id to the data calls. The search button
' checks the date, then calls PopulaDatagrid, which picks one ProcessoJudicial query and binds its
' result to gridRelatorio. The grid's edit, update and cancel commands are reused to open or
' redirect to other pages, with the ids encrypted by Criptografia in the query string.
Imports System.Web.UI.WebControls.DataGrid
Imports CLSSCPE

Public Class RelatoriosJ
    Inherits System.Web.UI.Page


#Region " Código gerado pelo Web Form Designer "

    'Esta chamada é requerida pelo Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: O Web Form Designer requer essa chamada de método
        'Não a modifique com o editor de códigos.
        InitializeComponent()
    End Sub

#End Region


    ''' <summary>
    ''' On a postback without a session, Response.End stops the request before any click handler
    ''' runs. On a first request without a session, the controls are cleared and the message is
    ''' written, but the response is not ended.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here

        If IsPostBack And Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If

        If Not IsPostBack Then
            ' The session is checked on every request. Postbacks read the user id from lblIDUsuario,
            ' whose text is kept across postbacks.
            If Not Session("User") Is Nothing Then
                lblIDUsuario.Text = CStr(Session("User"))
                ListarUsuarios()
                ListarForum()
                ' The '##/##/####' mask is only applied in the browser on each keypress;
                ' Imagebutton1_Click still checks the value with IsDate before searching.
                txtData.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")
            Else
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only DataTextField is set, so each item's value equals its NomeForum text, and
    ''' PopulaDatagrid passes the forum name, not an id, to ListarRelatorioProcJudicPorForum.
    ''' </summary>
    Private Sub ListarForum()
        Dim ObjProc As New ProcessoJudicial
        Dim objforum As New Forum
        Dim objds As New DsForumJU
        Dim objpref As New Prefeitura
        Dim idpref As Integer

        idpref = objpref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        objds = objforum.ListarForum(idpref, 0)
        ddlForum.DataSource = objds
        ddlForum.DataTextField = "NomeForum"
        ddlForum.DataBind()

        ddlForum.Items.Add("TODOS")
        ddlForum.Items(ddlForum.Items.Count() - 1).Selected = True
    End Sub


    ''' <summary>
    ''' Fills ddlUsuario the same way as ListarForum; each item's value is the user's Nome text, and
    ''' PopulaDatagrid later turns that name back into an id.
    ''' </summary>
    Private Sub ListarUsuarios()
        Dim objusu As New Usuario
        Dim objds As New DsUsuarioJU
        Dim objpref As New Prefeitura
        Dim idpref As Integer

        idpref = objpref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        objds = objusu.ListarUsuario(idpref, 0)
        ddlUsuario.DataSource = objds
        ddlUsuario.DataTextField = "Nome"
        ddlUsuario.DataBind()

        ddlUsuario.Items.Add("TODOS")
        ddlUsuario.Items(ddlUsuario.Items.Count() - 1).Selected = True
    End Sub


    ''' <summary>
    ''' Exactly one filter may be filled for a query to run. The chosen dataset's TbProcessoJJU
    ''' table is then bound to the grid, and its row count is shown in lblTot.
    ''' </summary>
    Private Sub PopulaDatagrid()
        Dim ObjProc As New ProcessoJudicial
        Dim objds As New DsRelatorioProcJudic
        Dim objpref As New Prefeitura
        Dim idpref As Integer
        Dim ret As Integer = 0

        idpref = objpref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        ' The party flag covers three cases: only chkAutora checked gives 1, only chkRe checked
        ' gives 2, and both or neither checked leaves 0.
        If chkAutora.Checked = True And chkRe.Checked <> True Then
            ret = 1
        End If
        If chkAutora.Checked <> True And chkRe.Checked = True Then
            ret = 2
        End If

        ' Each branch requires one field filled and the rest empty. If two fields are filled, no
        ' branch matches, the empty dataset created above is bound, and the total is 0.
        ' txtNossoNumero is not tested here, so with only it filled this branch runs first and the
        ' later NossoNumero branch overwrites objds.
        If txtData.Text = "" And ddlUsuario.SelectedValue = "TODOS" And txtNumProcesso.Text = "" And txtNumOrdem.Text = "" And txtAdvogado.Text = "" And txtRequerido.Text = "" And txtRequerente.Text = "" And txtTipoAcao.Text = "" And ddlForum.SelectedValue = "TODOS" Then
            objds = ObjProc.ListarRelatorioProcJudicSemFiltro(idpref, ret)
        End If

        If txtData.Text <> "" And ddlUsuario.SelectedValue = "TODOS" And txtNumProcesso.Text = "" And txtNumOrdem.Text = "" And txtAdvogado.Text = "" And txtRequerido.Text = "" And txtRequerente.Text = "" And txtTipoAcao.Text = "" And ddlForum.SelectedValue = "TODOS" Then
            objds = ObjProc.ListarRelatorioProcJudicPorData(idpref, txtData.Text, ret)
        End If

        If txtData.Text = "" And ddlUsuario.SelectedValue <> "TODOS" And txtNumProcesso.Text = "" And txtNumOrdem.Text = "" And txtAdvogado.Text = "" And txtRequerido.Text = "" And txtRequerente.Text = "" And txtTipoAcao.Text = "" And ddlForum.SelectedValue = "TODOS" Then
            Dim objususcpe As New Usuario
            Dim IDUsuarioSCPE As Int32
            ' The selected item's value is the user's name, so PegaIDUsuario resolves it to an id
            ' within the prefecture.
            IDUsuarioSCPE = objususcpe.PegaIDUsuario(idpref, ddlUsuario.SelectedValue)
            objds = ObjProc.ListarRelatorioProcJudicPorUsuario(idpref, IDUsuarioSCPE, ret)
        End If

        If txtData.Text = "" And ddlUsuario.SelectedValue = "TODOS" And txtNumProcesso.Text <> "" And txtNumOrdem.Text = "" And txtAdvogado.Text = "" And txtRequerido.Text = "" And txtRequerente.Text = "" And txtTipoAcao.Text = "" And ddlForum.SelectedValue = "TODOS" Then
            objds = ObjProc.ListarRelatorioProcJudicPorNumero(idpref, txtNumProcesso.Text, ret)
        End If

        If txtData.Text = "" And ddlUsuario.SelectedValue = "TODOS" And txtNumProcesso.Text = "" And txtNumOrdem.Text <> "" And txtAdvogado.Text = "" And txtRequerido.Text = "" And txtRequerente.Text = "" And txtTipoAcao.Text = "" And ddlForum.SelectedValue = "TODOS" Then
            objds = ObjProc.ListarRelatorioProcJudicPorNumeroOrdem(idpref, txtNumOrdem.Text, ret)
        End If

        ' This branch must stay after the no-filter branch, since both match when only
        ' txtNossoNumero is filled and the later assignment wins. With a date also filled, the
        ' date branch runs instead.
        If txtNossoNumero.Text <> "" And txtData.Text = "" And ddlUsuario.SelectedValue = "TODOS" And txtNumProcesso.Text = "" And txtNumOrdem.Text = "" And txtAdvogado.Text = "" And txtRequerido.Text = "" And txtRequerente.Text = "" And txtTipoAcao.Text = "" And ddlForum.SelectedValue = "TODOS" Then
            objds = ObjProc.ListarRelatorioProcJudicPorNossoNumero(idpref, txtNossoNumero.Text, ret)
        End If

        If txtData.Text = "" And ddlUsuario.SelectedValue = "TODOS" And txtNumProcesso.Text = "" And txtNumOrdem.Text = "" And txtAdvogado.Text <> "" And txtRequerido.Text = "" And txtRequerente.Text = "" And txtTipoAcao.Text = "" And ddlForum.SelectedValue = "TODOS" Then
            ' Hyphens are stripped and written back into the box before the search, so "12-34" is
            ' searched as "1234".
            txtAdvogado.Text = txtAdvogado.Text.Replace("-", "")
            objds = ObjProc.ListarRelatorioProcJudicPorAdvogado(idpref, txtAdvogado.Text, ret)
        End If

        If txtData.Text = "" And ddlUsuario.SelectedValue = "TODOS" And txtNumProcesso.Text = "" And txtNumOrdem.Text = "" And txtAdvogado.Text = "" And txtRequerido.Text <> "" And txtRequerente.Text = "" And txtTipoAcao.Text = "" And ddlForum.SelectedValue = "TODOS" Then
            txtRequerido.Text = txtRequerido.Text.Replace("-", "")
            ' The same party search serves both fields: 2 here marks the requerido side, and 1 at
            ' the requerente branch below.
            objds = ObjProc.ListarRelatorioProcJudicPorParte(idpref, txtRequerido.Text, 2, ret)
        End If

        If txtData.Text = "" And ddlUsuario.SelectedValue = "TODOS" And txtNumProcesso.Text = "" And txtNumOrdem.Text = "" And txtAdvogado.Text = "" And txtRequerido.Text = "" And txtRequerente.Text <> "" And txtTipoAcao.Text = "" And ddlForum.SelectedValue = "TODOS" Then
            txtRequerente.Text = txtRequerente.Text.Replace("-", "")
            objds = ObjProc.ListarRelatorioProcJudicPorParte(idpref, txtRequerente.Text, 1, ret)
        End If

        If txtData.Text = "" And ddlUsuario.SelectedValue = "TODOS" And txtNumProcesso.Text = "" And txtNumOrdem.Text = "" And txtAdvogado.Text = "" And txtRequerido.Text = "" And txtRequerente.Text = "" And txtTipoAcao.Text <> "" And ddlForum.SelectedValue = "TODOS" Then
            txtTipoAcao.Text = txtTipoAcao.Text.Replace("-", "")
            objds = ObjProc.ListarRelatorioProcJudicPorAssunto(idpref, txtTipoAcao.Text, ret)
        End If

        If txtData.Text = "" And ddlUsuario.SelectedValue = "TODOS" And txtNumProcesso.Text = "" And txtNumOrdem.Text = "" And txtAdvogado.Text = "" And txtRequerido.Text = "" And txtRequerente.Text = "" And txtTipoAcao.Text = "" And ddlForum.SelectedValue <> "TODOS" Then
            objds = ObjProc.ListarRelatorioProcJudicPorForum(idpref, ddlForum.SelectedValue, ret)
        End If


        ' PageSize is set one above the row count so every row fits on one page and the size is
        ' never zero. For example, 0 rows give PageSize 1, and 25 rows give 26.
        Dim TotReg As Integer
        TotReg = objds.TbProcessoJJU.Count
        gridRelatorio.PageSize = TotReg + 1

        gridRelatorio.DataSource = objds
        gridRelatorio.DataMember = "TbProcessoJJU"
        gridRelatorio.DataBind()
        If TotReg > 0 Then
            lblTot.Text = "Quantidade de Processos: " & TotReg.ToString
        Else
            lblTot.Text = "Quantidade de Processos: 0"
        End If
    End Sub

    ''' <summary>
    ''' An invalid date only sets lblTot and leaves the fields and grid as they were. Any other case
    ''' runs the search and then clears the text boxes. The drop-downs and check boxes keep their
    ''' state.
    ''' </summary>
    Private Sub Imagebutton1_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles Imagebutton1.Click
        If txtData.Text <> "" Then
            If IsDate(txtData.Text) = True Then
                PopulaDatagrid()
                txtData.Text = ""
                txtNumProcesso.Text = ""
                txtNumOrdem.Text = ""
                txtNossoNumero.Text = ""
                txtAdvogado.Text = ""
                txtRequerido.Text = ""
                txtRequerente.Text = ""
                txtTipoAcao.Text = ""
            Else
                lblTot.Text = "Favor preencha o campo Data corretamente."
            End If
        Else
            PopulaDatagrid()
            txtData.Text = ""
            txtNumProcesso.Text = ""
            txtNumOrdem.Text = ""
            txtNossoNumero.Text = ""
            txtAdvogado.Text = ""
            txtRequerido.Text = ""
            txtRequerente.Text = ""
            txtTipoAcao.Text = ""
        End If

    End Sub


    Private Sub ImageButton2_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        Response.Redirect("../Pesquisas.aspx")
    End Sub


    ''' <summary>
    ''' The grid's Edit command opens a popup window instead of editing. The process id is read from
    ''' the row's first cell and encrypted together with the user id.
    ''' </summary>
    Private Sub gridRelatorio_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles gridRelatorio.EditCommand
        Dim objCript As New Criptografia
        Dim strScript As String
        strScript = "<script> window.open('AndamentoJudicial.aspx?idprocesso=" & objCript.CriptografarURL(e.Item.Cells(0).Text, "XXXXXXXX")
        strScript = strScript & "&iduser=" & objCript.CriptografarURL(lblIDUsuario.Text, "XXXXXXXX")
        strScript = strScript + "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=no')</script>"

        ' The script is written straight into the response, so the browser runs window.open when
        ' the returned page loads.
        Response.Write(strScript)
    End Sub


    ''' <summary>
    ''' Same as the Edit command, but the id is read from cell 6 and AndamentoAdmin.aspx is opened
    ''' in a resizable window.
    ''' </summary>
    Private Sub gridRelatorio_UpdateCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles gridRelatorio.UpdateCommand
        Dim objCript As New Criptografia
        Dim strScript As String
        strScript = "<script> window.open('AndamentoAdmin.aspx?idprocesso=" & objCript.CriptografarURL(e.Item.Cells(6).Text, "XXXXXXXX")
        strScript = strScript & "&iduser=" & objCript.CriptografarURL(lblIDUsuario.Text, "XXXXXXXX")
        strScript = strScript + "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"

        Response.Write(strScript)
    End Sub


    ''' <summary>
    ''' The grid's Cancel command opens the phase page for the row. The prefecture id decides
    ''' whether the page replaces this one or opens in a popup.
    ''' </summary>
    Private Sub gridRelatorio_CancelCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles gridRelatorio.CancelCommand
        Dim pref As New Prefeitura
        Dim objCript As New Criptografia
        Dim idpref As Integer
        Dim strScript As String

        idpref = pref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        ' For prefecture ids other than 3 and 17, Response.Redirect navigates away and adds lk=2.
        ' The two listed ids get FaseProcJudicial1.aspx in a new window without lk.
        If idpref <> 3 And idpref <> 17 Then
            Response.Redirect("../Processos/FaseProcJudicial.aspx?iduser=" & objCript.CriptografarURL(lblIDUsuario.Text, "XXXXXXXX") & "&idprocesso=" & objCript.CriptografarURL(e.Item.Cells(0).Text, "XXXXXXXX") & "&lk=2")
        Else
            strScript = "<script> window.open('../Processos/FaseProcJudicial1.aspx?iduser=" & objCript.CriptografarURL(lblIDUsuario.Text, "XXXXXXXX") & "&idprocesso=" & objCript.CriptografarURL(e.Item.Cells(0).Text, "XXXXXXXX")
            strScript = strScript & "', '','height=1800, width=785, top=100, left=109, scrollbars=yes, resizable=yes')</script>"

            Response.Write(strScript)
        End If

    End Sub
End Class
