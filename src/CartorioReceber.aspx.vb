Imports CLSSCPE
Imports System.Web.UI.WebControls


''' <summary>
''' Lists the cases sent to the notary office for the user's municipality. Checked rows are received
''' one by one, and each receipt is audited.
''' </summary>
Public Class CartorioReceber
    Inherits System.Web.UI.Page

#Region " Código gerado pelo Web Form Designer "

    'A chamada do Web Form Designer é necessária.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: O código a seguir é requerido pelo Web Form Designer.
        'Não o modifique com o editor de código.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' Setup runs only on the first request. Later postbacks reuse the label values, so
    ''' lblIDUsuario must hold the numeric user id before any handler or PopulaDataGrid reads it.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not IsPostBack Then
            If Not Session("User") Is Nothing Then
                lblIDUsuario.Text = Session("User")

                Dim objUsuario As New Usuario 'PEGA O LOG NO BANCO E COLOCA NA LABEL
                lblNome.Text = objUsuario.PegaLoginUsuario(Convert.ToInt32(lblIDUsuario.Text))
                Me.PopulaDataGrid()

                lblData.Text = Now.ToString
            Else 'CASO CONTRÁRIO LIMPAR TODOS OS CONTROLES
                ' With no session, nothing but the message renders, so none of the handlers below
                ' can be reached from this response.
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    Private Sub PopulaDataGrid()

        Dim int_IDPrefeitura As Integer
        Dim objCartorio As New Cartorio
        Dim dsProcessoAJU As New DsProcessoAJU
        Dim objPrefeitura As New Prefeitura

        ' The municipality is resolved from the logged-in user, so the list is always scoped to
        ' that user's municipality.
        int_IDPrefeitura = objPrefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        ' Empty text or "0" lists every case, ordered by ddlOrdem, whose value must parse as a
        ' 16-bit integer. Any other text is a search by number.
        If txtNumProcesso.Text = "" Or txtNumProcesso.Text = "0" Then
            dsProcessoAJU = objCartorio.ListarProcessosRemetidosAoCartorio(int_IDPrefeitura, Convert.ToInt16(ddlOrdem.SelectedValue))
        Else
            dsProcessoAJU = objCartorio.ListarProcessosRemetidosAoCartorioPorNumero(int_IDPrefeitura, txtNumProcesso.Text)
        End If

        ' This is the row count plus one. For example, 3 rows give 4, and the label shows 3. A
        ' value below 2 means no rows.
        Dim TotalRegistro As Integer = dsProcessoAJU.TbProcessoAJU.Count + 1

        If TotalRegistro < 2 Then
            lblMensagem.Text = "Não localizado(s)."
            lblNumero.Text = "0"
        Else
            lblMensagem.Text = ""
            lblNumero.Text = Convert.ToString(TotalRegistro - 1)
        End If

        ' The page size is the row count plus one, so every returned row fits on one page.
        GridAdmin.PageSize = TotalRegistro

        GridAdmin.DataSource = dsProcessoAJU
        GridAdmin.DataMember = "TbProcessoAJU"
        GridAdmin.DataBind()

    End Sub

    Public Sub AlteraPagina(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs)
        GridAdmin.CurrentPageIndex = e.NewPageIndex 'SETA A NOVA PÁGINA SELECIONADA
        Me.PopulaDataGrid() 'CHAMA O MÉTODO DE CARREGAR AS SESSÕES
    End Sub

    ''' <summary>
    ''' Re-checks the boxes whose row key is in the view-state list "arr_" plus the checkbox name.
    ''' It does nothing when no list is stored or the list is empty.
    ''' </summary>
    Public Sub RecuperaCheck(ByVal Nome_Check As String, ByVal DataGrid As DataGrid)

        'RECEBE O ARRAY SALVO NA ETAPA DE SALVAR (ItemCommand) 
        Dim Array As ArrayList = ViewState("arr_" & Nome_Check)

        'SE O ARRAY FOR UMA VARIÁVEL OBJETO ENTÃO A INSTANCIA
        If IsNothing(Array) Then
            Array = New ArrayList
        Else
            Array.Sort() 'e organiza seus elemntos
        End If

        'VERIFICA SE O ARRAY TEM ELEMENTOS
        If Array.Count > 0 Then

            Dim Registro As Integer
            Dim Check As CheckBox
            Dim Item As DataGridItem

            'INTERA SOBRE CADA ITEM DO DATAGRID
            For Each Item In DataGrid.Items

                'RECEBE CADA CHECKBOX DO DATAGRID
                Check = Item.FindControl(Nome_Check)

                'VERIFICA SE O CHECKBOX FOI CARREGADO
                If Not IsNothing(Check) Then

                    'RECEBE A PK DOS REGISTROS
                    Registro = Convert.ToInt32(DataGrid.DataKeys.Item(Item.ItemIndex))

                    'VERIFICA SE O ARRAY CONTEM O REGISTRO 
                    If Array.Contains(Registro) Then
                        Check.Checked = True 'MARCO O CHECKBOX
                    End If
                End If
            Next
        End If
    End Sub


    ''' <summary>
    ''' Merges the current page's checkboxes into the view-state list. Checked keys are added once
    ''' and unchecked keys are removed.
    ''' </summary>
    Public Sub SalvaCheck(ByVal Nome_Check As String, ByVal DataGrid As DataGrid)

        'RECEBE O ARRAY SALVO NA ETAPA DE SALVAR (ItemCommand) 
        Dim Array As ArrayList = ViewState("arr_" & Nome_Check)

        'SE O ARRAY FOR UMA VARIÁVEL OBJETO ENTÃO A INSTANCIA
        If IsNothing(Array) Then
            Array = New ArrayList
        End If

        Dim Check As CheckBox
        Dim Item As DataGridItem
        Dim ExisteNoArray As Boolean

        Dim Registro As Integer
        'INTERAGE SOBRE CADA ITEM DO DATAGRID
        For Each Item In DataGrid.Items

            'RECEBE CADA CHECKBOX DO DATAGRID
            Check = Item.FindControl(Nome_Check)

            'RECEBE A PK DOS REGISTROS
            If Not IsNothing(Check) Then

                If Item.ItemIndex >= 0 Then
                    Registro = Convert.ToInt32(DataGrid.DataKeys.Item(Item.ItemIndex))
                Else
                    Registro = 0
                End If

                'VERIFICA SE JÁ ESTA NO ARRAY
                ExisteNoArray = Array.Contains(Registro)

                'DESMARCADO ESTA NO ARRAY REMOVO O ITEM SE O CONTRÁRIO ADICIONO
                If ExisteNoArray And Check.Checked = False Then
                    Array.Remove(Registro)
                ElseIf ExisteNoArray = False And Check.Checked Then
                    Array.Add(Registro)
                End If

            End If
        Next

        ViewState("arr_" & Nome_Check) = Array

    End Sub

    Private Sub ImageButton2_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        Response.Redirect("../LocalFisico.aspx")
    End Sub

    Private Sub GridAdmin_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles GridAdmin.PageIndexChanged
        GridAdmin.CurrentPageIndex = e.NewPageIndex
        Me.PopulaDataGrid() 'CHAMA O MÉTODO DE CARREGAR O DATAGRID
    End Sub

    ''' <summary>
    ''' The header box calls selecionarTodos and each item box calls desselecionarTodos. Both script
    ''' functions must exist on the page.
    ''' </summary>
    Private Sub GridAdmin_ItemCreated(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles GridAdmin.ItemCreated
        'Verificando na célula que se encontra o CheckBox de título
        If e.Item.ItemType = ListItemType.Header Then

            'Capturar a checkBox que esta na primeira célula
            Dim CheckBox As CheckBox = e.Item.FindControl("ckHeader")

            If Not IsNothing(CheckBox) Then
                'Adiciona a chamada do Javascript para marcar e desmarcar todos os CheckBoxs
                CheckBox.Attributes.Add("onclick", "selecionarTodos(this);")
            End If
        End If

        If e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem Then

            'Capturar a checkBox que esta na primeira célula
            Dim CheckBox As CheckBox = e.Item.FindControl("ckItem")

            If Not IsNothing(CheckBox) Then
                'Adiciona a chamada do Javascript para desmarcar o checkBox de título caso algum dos item3 serja desmarcado                
                CheckBox.Attributes.Add("onclick", "desselecionarTodos();")
            End If
        End If
    End Sub

    Private Sub GridAdmin_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridAdmin.SelectedIndexChanged
        Me.PopulaDataGrid() 'CHAMA O MÉTODO DE CARREGAR O DATAGRID
    End Sub

    ''' <summary>
    ''' Each checked row is received and then audited before the next row. If a call fails partway,
    ''' the earlier rows stay received and audited.
    ''' </summary>
    Private Sub imgBtReceber_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imgBtReceber.Click
        Dim objCartorio As New Cartorio
        Dim int_IDProcesso As Integer
        Dim item As DataGridItem
        Dim txtNumProc As String
        Dim auditoria As New Auditoria
        Dim Pref As New Prefeitura
        Dim Pref_ID As Integer
        Dim Recebeu As Boolean = False

        Pref_ID = Pref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        For Each item In GridAdmin.Items

            If item.ItemType = ListItemType.Item Or item.ItemType = ListItemType.AlternatingItem Then
                Dim ItemCB As CheckBox
                Dim ObjProcessoAdmin As ProcessoAdministrativo

                ' Every item row must contain a ckItem checkbox, because its Checked value is read
                ' without a null check.
                ItemCB = CType(item.FindControl("ckItem"), CheckBox)

                If ItemCB.Checked Then
                    ' The first cell must hold the integer case id.
                    int_IDProcesso = Convert.ToInt32(item.Cells(0).Text)

                    ObjProcessoAdmin = New ProcessoAdministrativo 'INSTANCIA UM OBJETO DO DA CLASSE PROCESSO ADMINISTRATIVO
                    ' The number is read so the audit entry names the case by number instead of by
                    ' id.
                    txtNumProc = ObjProcessoAdmin.PegaNumeroProcessoAdmin(int_IDProcesso) 'RECUPERANDO O NÚMERO DO PROCESSO************************************************************************

                    objCartorio.ReceberProcessoCartorario(int_IDProcesso, Convert.ToInt32(lblIDUsuario.Text))

                    auditoria.RegistrarAcaoEfetuada(Pref_ID, "USUÁRIO CARTÓRIO RECEBEU PROCESSO ADMINISTRATIVO Nº " & (txtNumProc), Convert.ToInt32(lblIDUsuario.Text))
                    Recebeu = True
                End If

            End If
        Next

        ' The message is set after the rebind because PopulaDataGrid overwrites lblMensagem.
        Me.PopulaDataGrid()
        If Recebeu Then
            lblMensagem.Text = "Processo(s) recebido(s) com sucesso."
        End If
    End Sub

    Private Sub Imagebutton3_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles Imagebutton3.Click
        ' "0" passes this check, but PopulaDataGrid then lists all cases.
        If txtNumProcesso.Text <> "" Then
            Me.PopulaDataGrid()
        Else
            lblMensagem.Text = "Favor digite o número a ser pesquisado."
        End If
    End Sub

    ''' <summary>
    ''' Opens the case history in a popup. Both ids are encrypted with the key "CHAVEURL", which the
    ''' target page must use to decrypt them.
    ''' </summary>
    Private Sub GridAdmin_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridAdmin.EditCommand

        'Criando uma instância da classe de criptografia
        Dim Criptografar As New Criptografia
        Dim Script As String

        Script = "<script> window.open('../Consultas/AndamentoAdmin.aspx?idprocesso=" & Criptografar.CriptografarURL(e.Item.Cells(0).Text, "CHAVEURL")

        Script = Script & "&iduser=" & Criptografar.CriptografarURL(lblIDUsuario.Text, "CHAVEURL")

        Script = Script & "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=no')</script>"
        Response.Write(Script)
    End Sub

End Class
