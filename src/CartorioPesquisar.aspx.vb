Imports CLSSCPE
Imports System.Web.UI.WebControls

''' <summary>
''' Lets a registry-office user search the administrative processes received by the office and send
''' them back to users, either one row at a time or as a checked batch. Page_Load checks the session
''' user and keeps its id in lblIDUsuario, which every later handler converts to Int32. Each search
''' button validates its text box, calls PopulaDatagrid with a type code and stores that code in
''' lblIDBusca, so that paging reruns the same search. After either kind of return, an audit entry
''' is written under the office id looked up from the user id. The checkbox helpers keep selections
''' in ViewState under a key built from the checkbox name.
''' </summary>
Public Class CartorioPesquisar
    Inherits System.Web.UI.Page

#Region " Código gerado pelo Web Form Designer "

    'Essa chamada é exigida pelo Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'OBSERVAÇÃO: a instrução a seguir é exigida pelo Web Form Designer
    'Não a modifique ou mova.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: O Web Form Designer requer esta chamada de método
        'Não a modifique com o editor de código.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If

        If IsPostBack = False Then
            ' On the first request the session user id is copied into lblIDUsuario, so later
            ' postbacks read it from the page rather than from the session.
            If Session("User") IsNot Nothing Then
                lblIDUsuario.Text = CType(Session("User"), String)

                Dim objUsuario As New CLSSCPE.Usuario
                Dim strPermissao As String

                strPermissao = objUsuario.PegaPermissaoCartorio(Convert.ToInt32(lblIDUsuario.Text))

                ' Column 7 is shown only when the permission text is exactly "SIM"; any other
                ' value, including Nothing, hides it.
                If strPermissao = "SIM" Then
                    gridLocalFisico.Columns.Item(7).Visible = True
                Else
                    gridLocalFisico.Columns.Item(7).Visible = False
                End If

                ' Client-side keypress handlers limit the process number input and mask the date
                ' as ##/##/####.
                txtNumProcesso.Attributes.Add("onkeypress", "return ValidaCampoNumerico(event);")
                txtData.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")
            Else
                ' With no session on the first request, the controls are cleared and the message
                ' is written, and Page_Load then returns normally.
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    ''' <summary>
    ''' The office id is looked up on each call from the user id. Every listing except the search by
    ''' number also receives ddlOrdenar's selected value, converted to Int16, as an ordering code.
    ''' </summary>
    Private Sub PopulaDatagrid(ByVal Tipo As Integer)
        'TIPO 0 == CARREGA GRID INICIAL
        'TIPO 1 == CARREGA GRID POR NÚMERO PROCESSO
        'TIPO 2 == CARREGA GRID POR PARTE
        'TIPO 3 == CARREGA GRID POR QUALIFICAÇÃO OU ASSUNTO
        'TIPO 4 == CARREGA GRID POR DATA EXPEDIÇÃO

        Dim objCartorio As New CLSSCPE.Cartorio
        Dim objDtSet As New CLSSCPE.DsProcessoAJU
        Dim objPrefeitura As New CLSSCPE.Prefeitura
        Dim intPrefeitura As Integer

        Dim intValor As Integer
        Dim intNumero As Integer


        intPrefeitura = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))


        If Tipo = 0 Then
            objDtSet = objCartorio.ListarProcessosRecebidosCartorio(intPrefeitura, Convert.ToInt16(ddlOrdenar.SelectedValue))
        End If
        If Tipo = 1 Then
            ' A process number of "0" falls back to the full received listing, the same as type 0.
            If txtNumProcesso.Text = "0" Then
                objDtSet = objCartorio.ListarProcessosRecebidosCartorio(intPrefeitura, Convert.ToInt16(ddlOrdenar.SelectedValue))
            Else
                objDtSet = objCartorio.ListarProcessosRemetidosPorNumero(intPrefeitura, txtNumProcesso.Text)
            End If
        End If
        If Tipo = 2 Then
            objDtSet = objCartorio.ListarProcessosRemetidosPorParte(intPrefeitura, txtInteressado.Text, Convert.ToInt16(ddlOrdenar.SelectedValue))
        End If
        If Tipo = 3 Then
            objDtSet = objCartorio.ListarProcessosRemetidosPorAssunto(intPrefeitura, txtAssunto.Text, Convert.ToInt16(ddlOrdenar.SelectedValue))
        End If
        If Tipo = 4 Then
            objDtSet = objCartorio.ListarProcessosRemetidosPorDataAutuacao(intPrefeitura, txtData.Text, Convert.ToInt16(ddlOrdenar.SelectedValue))
        End If

        ' intValor is the row count plus one. For example, 12 rows give 13, which is greater than
        ' 1, so lblNumero shows 12. With no rows it is 1, and the not-found message is shown.
        intValor = objDtSet.TbProcessoAJU.Count
        intValor = intValor + 1

        If intValor > 1 Then
            lblMensagem.Text = ""
            intNumero = intValor - 1
            lblNumero.Text = Convert.ToString(intNumero)
        Else
            lblMensagem.Text = "Processos não localizados."
            lblNumero.Text = "0"
        End If

        ' A page size of row count plus one keeps every row on a single page, for example 13 for
        ' 12 rows. With no rows the page size is 1.
        gridLocalFisico.PageSize = intValor
        gridLocalFisico.DataSource = objDtSet
        gridLocalFisico.DataMember = "TbProcessoAJU"
        gridLocalFisico.DataBind()
    End Sub

    Private Sub ImageButton2_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        Response.Redirect("../LocalFisico.aspx")
    End Sub

    Private Sub Imagebutton3_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles Imagebutton3.Click
        ' Search by number. The type code is saved only when a search actually runs, so paging
        ' repeats the last search that succeeded.
        If txtNumProcesso.Text <> "" Then
            PopulaDatagrid(1)
            lblIDBusca.Text = "1"
        Else
            lblMensagem.Text = "Favor digite o número do processo."
        End If
    End Sub

    Private Sub ImageButton1_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click
        If txtData.Text <> "" Then
            ' The date must be non-empty and accepted by IsDate under the current culture before
            ' the type 4 search by date runs.
            If IsDate(txtData.Text) = True Then
                PopulaDatagrid(4)
                lblIDBusca.Text = "4"
            Else
                lblMensagem.Text = "Favor preencha o campo Data corretamente."
            End If
        Else
            lblMensagem.Text = "Favor preencha o campo Data."
        End If
    End Sub

    ''' <summary>
    ''' Cells(0) of the row holds the process id, which is used for the return, for the process
    ''' number lookup and in the audit text.
    ''' </summary>
    Private Sub gridLocalFisico_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles gridLocalFisico.DeleteCommand
        Dim objCartorio As New CLSSCPE.Cartorio
        Dim intPrefeitura As Integer
        Dim strMensagem As String
        Dim objAudit As CLSSCPE.Auditoria

        objCartorio.DevolverProcessoCartorioParaUsuario(Convert.ToInt32(e.Item.Cells(0).Text))
        lblMensagem.Text = "Processo devolvido ao usuário."
        ' After a single return the grid is reloaded with type 0, the full received listing,
        ' whatever search was active before.
        PopulaDatagrid(0)

        objAudit = New CLSSCPE.Auditoria
        Dim objPrefeitura As New CLSSCPE.Prefeitura
        intPrefeitura = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        Dim objProcAdmin As New ProcessoAdministrativo
        ' The process number is read after the return and appended to the audit message, so the
        ' log names the returned process.
        strMensagem = objProcAdmin.PegaNumeroProcessoAdmin(Convert.ToInt32(e.Item.Cells(0).Text))
        objAudit.RegistrarAcaoEfetuada(intPrefeitura, "USUÁRIO CARTÓRIO DEVOLVEU PROCESSO ADMIN. Nº " & strMensagem, Convert.ToInt32(lblIDUsuario.Text))
    End Sub

    Private Sub gridLocalFisico_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles gridLocalFisico.ItemDataBound
        ' Every row that is not a header or footer gets a confirm dialog on the link in column 6.
        ' Cancelling returns false, which stops the postback, so DeleteCommand does not run.
        If (e.Item.ItemType <> ListItemType.Header) And (e.Item.ItemType <> ListItemType.Footer) Then

            Dim lnkDel As LinkButton = CType(e.Item.Cells(6).Controls(0), LinkButton)
            lnkDel.Attributes("onclick") = "javascript:return confirm('Confirma a devolução ao usuário?')"
        End If
    End Sub

    ''' <summary>
    ''' EditCommand opens the process history in a new window. The process id and the user id are
    ''' each encrypted with CriptografarURL under the same key string before being placed in the
    ''' query string.
    ''' </summary>
    Private Sub gridLocalFisico_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles gridLocalFisico.EditCommand
        Dim objCrip As New CLSSCPE.Criptografia
        Dim strLinkProcesso As String

        strLinkProcesso = "<script> window.open('../Consultas/AndamentoAdmin.aspx?idprocesso="
        strLinkProcesso = strLinkProcesso & objCrip.CriptografarURL(e.Item.Cells(0).Text, "#!$a36?@")
        strLinkProcesso = strLinkProcesso & "&iduser=" & objCrip.CriptografarURL(lblIDUsuario.Text, "#!$a36?@")
        strLinkProcesso = strLinkProcesso & "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=no')</script>"

        ' The script is written straight into the response, so the browser runs it when the page
        ' loads.
        Response.Write(strLinkProcesso)
    End Sub

    Private Sub Imagebutton4_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles Imagebutton4.Click
        If txtInteressado.Text <> "" Then
            PopulaDatagrid(2)
            lblIDBusca.Text = "2"
        Else
            lblMensagem.Text = "Favor digite o nome do interessado a ser pesquisado."
        End If
    End Sub

    Private Sub Imagebutton5_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles Imagebutton5.Click
        If txtAssunto.Text <> "" Then
            PopulaDatagrid(3)
            lblIDBusca.Text = "3"
        Else
            lblMensagem.Text = "Favor digite o assunto a ser pesquisado."
        End If
    End Sub

#Region "CheckBox"
    ''' <summary>
    ''' Merges the checkbox states of the current grid page into a ViewState list of DataKeys. A
    ''' checked key that is not yet listed is added, and an unchecked key that is listed is removed.
    ''' Keys from rows that are not shown stay untouched. Items with a negative ItemIndex use key 0.
    ''' </summary>
    Public Sub SalvaCheck(ByVal Nome_Check As String, ByVal DataGrid As DataGrid)
        Dim Arr As ArrayList = ViewState("arr_" & Nome_Check)
        If (IsNothing(Arr)) Then Arr = New ArrayList()

        For Each Dg As DataGridItem In DataGrid.Items
            Dim Ck As CheckBox = Dg.FindControl(Nome_Check)
            If (Not IsNothing(Ck)) Then
                Dim I As Integer = 0
                If (Dg.ItemIndex >= 0) Then
                    I = Convert.ToInt32(DataGrid.DataKeys(Dg.ItemIndex))
                End If

                Dim Contains As Boolean = Arr.Contains(I)
                If (Contains And Ck.Checked = False) Then
                    Arr.Remove(I)
                ElseIf (Contains = False And Ck.Checked) Then
                    Arr.Add(I)
                End If
            End If
        Next
        ViewState("arr_" & Nome_Check) = Arr
    End Sub

    ''' <summary>
    ''' Rechecks each box whose DataKey is in the stored list. It never unchecks a box. Sorting the
    ''' list has no effect on the Contains lookup.
    ''' </summary>
    Public Sub RecuperaCheck(ByVal Nome_Check As String, ByVal DataGrid As DataGrid)
        Dim Arr As ArrayList = ViewState("arr_" & Nome_Check)
        If (IsNothing(Arr)) Then
            Arr = New ArrayList()
        Else
            Arr.Sort()
        End If

        If (Arr.Count > 0) Then
            For Each Dg As DataGridItem In DataGrid.Items
                Dim Ck As CheckBox = Dg.FindControl(Nome_Check)
                If (Not IsNothing(Ck)) Then
                    Dim I As Integer = Convert.ToInt32(DataGrid.DataKeys(Dg.ItemIndex))
                    If (Arr.Contains(I)) Then
                        Ck.Checked = True
                    End If
                End If
            Next
        End If
    End Sub
    ''' <summary>
    ''' Counts the checked ckItem boxes in Item and AlternatingItem rows only. Every such row is
    ''' expected to contain a ckItem control.
    ''' </summary>
    Public Function ContaItensSelecionados() As Integer
        Dim intContador As Integer

        intContador = 0

        Dim Dg As DataGridItem
        Dim Ck As CheckBox
        For Each Dg In gridLocalFisico.Items
            If Dg.ItemType = ListItemType.Item Or Dg.ItemType = ListItemType.AlternatingItem Then
                Ck = Dg.FindControl("ckItem")
                If Ck.Checked = True Then
                    intContador = intContador + 1
                End If
            End If
        Next

        Return intContador

    End Function
    ''' <summary>
    ''' ItemCreated runs whenever an item is created, including when the grid is rebuilt on a
    ''' postback, so the client onclick handlers are attached again each time.
    ''' </summary>
    Private Sub gridLocalFisico_ItemCreated(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles gridLocalFisico.ItemCreated
        If e.Item.ItemType = ListItemType.Header Then
            Dim Ck As CheckBox = e.Item.FindControl("ckHeader")
            If (Not IsNothing(Ck)) Then
                Ck.Attributes.Add("onclick", "selecionarTodos(this);")
            End If
        End If
        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then
            Dim Ck As CheckBox = e.Item.FindControl("ckItem")
            If (Not IsNothing(Ck)) Then
                Ck.Attributes.Add("onclick", "desselecionarTodos();")
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' The search type saved in lblIDBusca is passed back as Tipo, so the new page shows the
    ''' results of the same search.
    ''' </summary>
    Private Sub gridLocalFisico_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles gridLocalFisico.PageIndexChanged
        gridLocalFisico.CurrentPageIndex = e.NewPageIndex
        PopulaDatagrid(lblIDBusca.Text)
    End Sub

    ''' <summary>
    ''' A batch return counts the checked rows first and does nothing except show a prompt when none
    ''' are checked. Each checked row is then returned using the process id in Cells(0).
    ''' </summary>
    Protected Sub ImageButton6_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles Imagebutton6.Click
        Dim intItensSelecionados As Integer
        intItensSelecionados = ContaItensSelecionados()

        Dim Dg As DataGridItem
        Dim Ck As CheckBox
        Dim intEncontrados As Integer
        Dim intPercorridos As Integer

        intEncontrados = 0
        intPercorridos = 0

        Dim objCartorio As New CLSSCPE.Cartorio

        If intItensSelecionados > 0 Then
            For Each Dg In gridLocalFisico.Items
                If Dg.ItemType = ListItemType.Item Or Dg.ItemType = ListItemType.AlternatingItem Then
                    Ck = Dg.FindControl("ckItem")
                    If Ck.Checked = True Then
                        objCartorio.DevolverProcessoCartorioParaUsuario(Convert.ToInt32(Dg.Cells(0).Text))
                        intEncontrados = intEncontrados + 1
                    End If
                End If
                intPercorridos = intPercorridos + 1
            Next

            If intEncontrados > 0 Then
                lblMensagem.Text = "Processo(s) devolvido(s) ao(s) usuário(s)."
                ' Unlike the single-row return, the grid is rebound here without running
                ' PopulaDatagrid again, and the count label is set to 0.
                gridLocalFisico.DataBind()
                lblNumero.Text = 0

                Dim objAudit As New CLSSCPE.Auditoria
                Dim intPrefeitura As Integer

                Dim objPrefeitura As New CLSSCPE.Prefeitura
                intPrefeitura = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
                ' One audit entry covers the whole batch, and it does not list the individual
                ' process numbers.
                objAudit.RegistrarAcaoEfetuada(intPrefeitura, "USUÁRIO CARTÓRIO DEVOLVEU PROCESSOS ADMIN. EM LOTE", Convert.ToInt32(lblIDUsuario.Text))

            End If
        Else
            lblMensagem.Text = "Favor marque os processos que deseja devolver."
        End If
    End Sub
End Class
