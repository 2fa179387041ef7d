' Lists the processes received by the registry for the logged-in user's prefecture in a DataGrid
' and lets the user mark each one as internally archived. Page_Load checks the session and stores
' the user ID in lblIDUsuario, which every later postback reads. PopulaDataGrid fetches either the
' full list or one process by number, binds it, and calls CheckAll to pre-tick rows already marked
' "SIM". imgBtReceber_Click then writes "SIM" or "NÃO" for every row back through Cartorio, keyed
' by the first cell's text.
Imports CLSSCPE
Imports System.Web.UI.WebControls

Public Class CartorioArquivoInterno
    Inherits System.Web.UI.Page

#Region " Código gerado pelo Web Form Designer "

    'Chamada exigida pelo Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'OBSERVAÇÃO: o código a seguir é exigido pelo Web Form Designer
    'Não o modifique usando o editor de códigos.
    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: o método a seguir é exigido pelo Web Form Designer
        'Não o modifique usando o editor de códigos.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        If IsPostBack AndAlso Session("User") Is Nothing Then
            ' Clearing the controls keeps the page markup from rendering next to the message, and
            ' Response.End stops the postback event handlers from running without a user.
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not IsPostBack Then
            If Session("User") IsNot Nothing Then
                ' The label keeps this ID in view state across postbacks, so PopulaDataGrid and
                ' the popup link rely on it being set here on the first load.
                lblIDUsuario.Text = Session("User")
                Dim Consulta As New Usuario
                lblNome.Text = Consulta.PegaLoginUsuario(Convert.ToInt32(lblIDUsuario.Text))

                PopulaDataGrid()

                lblData.Text = Now.ToString
            Else
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    Private Sub PopulaDataGrid()
        Dim Ip As Integer
        Dim CLSCartorio As New Cartorio
        Dim Info As New DsProcessoAJU
        Dim Consulta As New Prefeitura

        Ip = Consulta.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
        ' An empty box or "0" means no search: list everything, ordered by the value chosen in
        ' ddlOrdem. Any other text is passed through as a process number.
        If txtNumProcesso.Text = "" Or txtNumProcesso.Text = "0" Then
            Info = CLSCartorio.ListarProcessosRecebidosCartorio(Ip, Convert.ToInt16(ddlOrdem.SelectedValue))
        Else
            Info = CLSCartorio.ListarProcessosRecebidosCartorioPorNumero(Ip, txtNumProcesso.Text)
        End If

        Dim Total As Integer
        ' Total is the row count plus one. For example, 0 rows gives 1, which is below 2, so the
        ' page shows the not-found message and 0. Seven rows give 8, so the label shows 7.
        Total = Info.TbProcessoAJU.Count + 1
        If Total < 2 Then
            lblMensagem.Text = "Não localizado(s)."
            lblNumero.Text = "0"
        Else
            lblMensagem.Text = ""
            lblNumero.Text = Convert.ToString(Total - 1)
        End If

        ' The page size is one more than the row count, so every row fits on the first page. With
        ' no rows the size is 1, which keeps it above zero.
        GridAdmin.PageSize = Total
        GridAdmin.DataSource = Info
        GridAdmin.DataMember = "TbProcessoAJU"
        GridAdmin.DataBind()

        ' This must run after DataBind, because CheckAll reads the bound cell text to decide which
        ' boxes to tick.
        CheckAll()
    End Sub
#Region " Métodos para manter o estado do checkbox qdo muda de página"
    ''' <summary>
    ''' Reads the list of IDs stored under "arr_" plus the checkbox name, then ticks each row whose
    ''' DataKeys value is in that list. It only sets boxes to checked and never clears them.
    ''' </summary>
    Public Sub RecuperaCheck(ByVal Nome_Check As String, ByVal DataGrid As DataGrid)
        Dim listaIDs As ArrayList
        listaIDs = ViewState("arr_" & Nome_Check)

        If IsNothing(listaIDs) Then
            listaIDs = New ArrayList()
        Else
            listaIDs.Sort()
        End If

        'Itera verificando se o checkbox está ou não selecionado
        Dim i As Integer
        Dim chk As CheckBox
        Dim dgi As DataGridItem
        Dim id As Integer

        If listaIDs.Count > 0 Then
            For Each dgi In DataGrid.Items
                chk = dgi.FindControl(Nome_Check)
                If Not IsNothing(chk) Then
                    id = Convert.ToInt32(DataGrid.DataKeys(dgi.ItemIndex))

                    ' se id está na lista
                    If listaIDs.Contains(id) Then
                        chk.Checked = True
                    End If
                End If
            Next dgi
        End If
    End Sub

    ''' <summary>
    ''' Brings the stored ID list in line with the current checkboxes and saves it back to
    ''' ViewState. A row with a negative ItemIndex is recorded as ID 0.
    ''' </summary>
    Public Sub SalvaCheck(ByVal Nome_Check As String, ByVal DataGrid As DataGrid)
        Dim chk As CheckBox
        Dim dgi As DataGridItem
        Dim bChecked As Boolean
        Dim id As Integer
        Dim listaIDs As ArrayList

        listaIDs = ViewState("arr_" & Nome_Check)
        If IsNothing(listaIDs) Then
            listaIDs = New ArrayList()
        End If

        For Each dgi In DataGrid.Items
            chk = dgi.FindControl(Nome_Check)
            If Not IsNothing(chk) Then
                If dgi.ItemIndex < 0 Then
                    id = 0
                Else
                    id = Convert.ToInt32(DataGrid.DataKeys(dgi.ItemIndex))
                End If


                ' se id está na lista
                bChecked = listaIDs.Contains(id)
                ' For example, if ID 12 is in the list but its box is now clear, it is removed. If
                ' ID 15 is absent and its box is ticked, it is added. A matching state changes
                ' nothing.
                If bChecked And Not chk.Checked Then
                    listaIDs.Remove(id)
                ElseIf Not bChecked And chk.Checked Then
                    listaIDs.Add(id)
                End If
            End If
        Next dgi

        ViewState("arr_" & Nome_Check) = listaIDs
    End Sub
#End Region

    Private Sub CheckAll()
        Dim i As Integer = 0
        Dim dgi As DataGridItem
        Dim check As CheckBox

        For Each dgi In GridAdmin.Items
            check = dgi.FindControl("ckItem")
            ' The counter i follows the position in Items, so cell 5 is read from the same row
            ' that dgi refers to.
            If GridAdmin.Items(i).Cells(5).Text = "SIM" Then
                check.Checked = True
            End If
            i = i + 1
        Next

    End Sub

    Private Sub imgBtReceber_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles imgBtReceber.Click
        Dim i As Integer

        Dim ItemDG As DataGridItem
        Dim Consulta As New Cartorio

        i = 0

        For Each ItemDG In GridAdmin.Items
            If ItemDG.ItemType = ListItemType.Item Or ItemDG.ItemType = ListItemType.AlternatingItem Then

                Dim CheckBox As CheckBox

                CheckBox = ItemDG.FindControl("ckItem")

                If CheckBox.Checked = True Then
                    ' Unchecked rows are written explicitly as "NÃO", so clearing a box that was
                    ' pre-ticked from "SIM" resets that process.
                    Consulta.AtualizaStatusArquivoInterno(GridAdmin.Items(i).Cells(0).Text, "SIM")
                Else
                    Consulta.AtualizaStatusArquivoInterno(GridAdmin.Items(i).Cells(0).Text, "NÃO")
                End If
            End If
            i = i + 1
        Next

        ' The grid is not rebound here, so the boxes keep the state the user submitted.
        lblMensagem.Text = "Status de Arquivo Interno Atualizado."

    End Sub

    Private Sub Imagebutton3_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles Imagebutton3.Click
        PopulaDataGrid()
    End Sub

    Private Sub ImageButton2_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        Response.Redirect("../LocalFisico.aspx")
    End Sub

    Private Sub GridAdmin_PageIndexChanged(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridPageChangedEventArgs) Handles GridAdmin.PageIndexChanged
        ' The new page index must be set before rebinding so that DataBind shows the requested
        ' page.
        GridAdmin.CurrentPageIndex = e.NewPageIndex
        PopulaDataGrid()
    End Sub

    Private Sub GridAdmin_ItemCreated(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles GridAdmin.ItemCreated
        If (e.Item.ItemType = ListItemType.Header) Then
            Dim chk As CheckBox = e.Item.FindControl("ckHeader")
            ' Each header checkbox gets onclick selecionarTodos(this), and each row checkbox gets
            ' desselecionarTodos(). This wiring is done on ItemCreated, so it applies whenever the
            ' items are created.
            If Not IsNothing(chk) Then chk.Attributes.Add("onclick", "selecionarTodos(this);")
        End If
        If (e.Item.ItemType = ListItemType.Item Or e.Item.ItemType = ListItemType.AlternatingItem) Then
            Dim chk As CheckBox = e.Item.FindControl("ckItem")
            If Not IsNothing(chk) Then chk.Attributes.Add("onclick", "desselecionarTodos();")
        End If
    End Sub

    Private Sub GridAdmin_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GridAdmin.SelectedIndexChanged
        PopulaDataGrid()
    End Sub

    Private Sub GridAdmin_EditCommand(ByVal source As System.Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridAdmin.EditCommand
        Dim Criptografar As New Criptografia
        ' Both IDs are passed through CriptografarURL with the key "CHAVEURL" before going into
        ' the query string. The popup is opened by a script block written straight into the
        ' response.
        Dim sScript As String = "<script> window.open('../Consultas/AndamentoAdmin.aspx?idprocesso=" & Criptografar.CriptografarURL(e.Item.Cells(0).Text, "CHAVEURL")

        sScript += "&iduser=" & Criptografar.CriptografarURL(lblIDUsuario.Text, "CHAVEURL") & "', ''," & " 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=no')</script>"

        Response.Write(sScript)
    End Sub

End Class
