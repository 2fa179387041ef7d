''' <summary>
''' Lists precatórios for the prefeitura tied to the session user and opens a progress window for a
''' chosen row. Page_Load refuses requests without a session "User" value and, on first load, copies
''' that value into lblIDUsuario, which the later handlers read as the user id. The search button
''' calls PopulaDatagrid, which chooses one query from the filter controls, binds the result to
''' gridRelatorio and shows the row total in lblTot. The grid's edit command opens
''' AndamentoPrecatorio.aspx with the row's first cell and the user id, both passed through
''' CriptografarURL.
''' </summary>
Public Class RelatoriosPrec
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

    'This call is required by the Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: This method call is required by the Web Form Designer
        'Do not modify it using the code editor.
        InitializeComponent()
    End Sub

#End Region

    ''' <summary>
    ''' A postback whose session has lost "User" gets its controls cleared and the response ended
    ''' with an expiry message.
    ''' </summary>
    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        'Put user code to initialize the page here
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not IsPostBack Then
            If Not (Session("User") Is Nothing) Then
                ' The label keeps the user id across postbacks, so PopulaDatagrid and the edit
                ' command can read it without touching the session.
                Me.lblIDUsuario.Text = CType(Session("User"), String)
            Else
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If

    End Sub
    Private Sub PopulaDatagrid()
        Dim objProc As New CLSSCPE.ProcessoPrecatorio
        Dim dsProc As New CLSSCPE.DsProcessoPrecatorioJU
        Dim objEnt As New CLSSCPE.Prefeitura
        Dim IDTipoAdmin As Integer
        ' Convert.ToInt32 throws if the label is empty or not numeric; the prefeitura id it yields
        ' scopes every query below.
        IDTipoAdmin = objEnt.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        ' The full list is loaded only when all seven filters are empty.
        If (txtNumOrdem.Text) = "" And Me.ddlNatureza.SelectedValue = "" And Me.ddlQuitado.SelectedValue = "" And Me.txtNumOrdemTribunal.Text = "" And Me.txtNumExecucao.Text = "" And Me.txtAssunto.Text = "" And Me.txtInteressado.Text = "" Then
            dsProc = objProc.ListarTodosPrecatorios(IDTipoAdmin)

        End If
        ' Each filled filter overwrites dsProc, so only the last one checked counts; with number
        ' "10" and assunto "x" both filled, the assunto query is what gets shown.
        If (txtNumOrdem.Text) <> "" Then
            dsProc = objProc.ListarPrecatoriosPorNumero(IDTipoAdmin, txtNumOrdem.Text)
        End If
        If (txtNumOrdemTribunal.Text) <> "" Then
            dsProc = objProc.ListarPrecatoriosPorNumeroOrdemTribunal(IDTipoAdmin, txtNumOrdemTribunal.Text)
        End If
        If (txtNumExecucao.Text) <> "" Then
            dsProc = objProc.ListarPrecatoriosPorNumeroExecucao(IDTipoAdmin, txtNumExecucao.Text)
        End If
        If (txtAssunto.Text) <> "" Then
            dsProc = objProc.ListarPrecatorioPorAssunto(IDTipoAdmin, txtAssunto.Text)
        End If
        If Me.ddlNatureza.SelectedValue <> "" Then
            dsProc = objProc.ListarPrecatorioPorNatureza(IDTipoAdmin, Me.ddlNatureza.SelectedValue)
        End If
        If Me.ddlQuitado.SelectedValue <> "" Then
            dsProc = objProc.ListarPrecatorioPorQuitado(IDTipoAdmin, Me.ddlQuitado.SelectedValue)
        End If
        If (txtInteressado.Text) <> "" Then
            dsProc = objProc.ListarPrecatorioPorInteressado(IDTipoAdmin, txtInteressado.Text)
        End If

        Dim count As Integer = dsProc.TbPrecatorioJU.Count
        ' Sizing the page to count + 1 puts every row on one page and keeps PageSize at 1 when no
        ' rows come back.
        Me.gridRelatorio.PageSize = count + 1

        Me.gridRelatorio.DataSource = dsProc
        Me.gridRelatorio.DataMember = "TbPrecatorioJU"
        Me.gridRelatorio.DataBind()
        If count > 0 Then

            Me.lblTot.Text = "Quantidade de Precatórios: " & count.ToString

        Else

            Me.lblTot.Text = "Quantidade de Precatórios: " & 0

        End If
    End Sub

    Private Sub Imagebutton1_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles Imagebutton1.Click
        PopulaDatagrid()
    End Sub

    Private Sub ImageButton2_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        ' Goes back to the search menu one folder up.
        Response.Redirect("../Pesquisas.aspx")
    End Sub

    ''' <summary>
    ''' Cell 0 of the clicked row is the value sent as idprocesso.
    ''' </summary>
    Private Sub gridRelatorio_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles gridRelatorio.EditCommand
        Dim cript As New CLSSCPE.Criptografia()

        ' The script is written straight into the response, so the window opens when the page
        ' renders.
        Dim strWindowOpen As String = "<script> window.open('AndamentoPrecatorio.aspx?idprocesso=" & cript.CriptografarURL(e.Item.Cells(0).Text, "<URL_CRYPT_KEY>")
        strWindowOpen += "&iduser=" & cript.CriptografarURL(Me.lblIDUsuario.Text, "<URL_CRYPT_KEY>")

        strWindowOpen += "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
        Response.Write(strWindowOpen)
    End Sub
End Class
