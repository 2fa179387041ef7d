Imports CLSSCPE

''' <summary>
''' The audit list of one process (AuditoriaProcJudicial, AuditoriaProcAdmin): the recorded actions
''' whose text names the process ("... PROCESSO JUDICIAL N° number"). Each row opens the detail page
''' with the process, the action, the user, the number and the date.
''' </summary>
Public MustInherit Class AuditoriaProcesso
    Inherits System.Web.UI.Page

    Protected WithEvents lblProcessoNumero As Global.System.Web.UI.WebControls.Label
    Protected WithEvents GridAuditoria As Global.System.Web.UI.WebControls.DataGrid
    Protected WithEvents ImageButton2 As Global.System.Web.UI.WebControls.ImageButton
    ''' <summary>
    ''' lblIDUsuario and lblIDProc carry the user id and the decrypted process id across postbacks
    ''' in view state; paging, the row command and IDPrefeitura read them back instead of the
    ''' session or query string.
    ''' </summary>
    Protected WithEvents lblIDUsuario As Global.System.Web.UI.WebControls.Label
    Protected WithEvents lblIDProc As Global.System.Web.UI.WebControls.Label

    ''' <summary>The process's number, as its audit texts name it.</summary>
    Protected MustOverride Function NumeroProcesso(ByVal idPrefeitura As Integer, ByVal idProcesso As Integer) As String
    ''' <summary>"PROCESSO JUDICIAL N° " or "PROCESSO ADMIN. N° ".</summary>
    Protected MustOverride ReadOnly Property TextoProcesso As String
    ''' <summary>The detail page and the process list the back button returns to.</summary>
    Protected MustOverride ReadOnly Property PaginaDetalhe As String
    Protected MustOverride ReadOnly Property PaginaProcessos As String

    ''' <summary>
    ''' The labels filled on the first request are the page's state: it decrypts idproc, looks up
    ''' the process number and binds the grid, and every later postback works from those labels.
    ''' </summary>
    Protected Sub Page_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not IsPostBack Then
            If Not Session("User") Is Nothing Then
                Dim cript As New Criptografia
                lblIDUsuario.Text = CStr(Session("User"))
                ' idproc must be in the query string and must decrypt to an integer for the next
                ' line, using the same key the DETALHE redirect encrypts with.
                lblIDProc.Text = cript.DescriptografarURL(Request.QueryString("idproc").ToString, "#!$a36?@")
                ' Fetched once and kept in lblProcessoNumero; PopulaGrid builds its search text
                ' from it and the DETALHE redirect passes it on.
                lblProcessoNumero.Text = NumeroProcesso(IDPrefeitura(), Convert.ToInt32(lblIDProc.Text))
                PopulaGrid()
            Else
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Queried afresh on each call, so a first load resolves the municipality twice: once for the
    ''' number and once in PopulaGrid.
    ''' </summary>
    Private Function IDPrefeitura() As Integer
        Dim prefeitura As New Prefeitura
        Return prefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))
    End Function

    Private Sub PopulaGrid()
        Dim auditoria As New Auditoria
        ' The search text is the prefix joined to the number; for example, "PROCESSO JUDICIAL N° "
        ' and "15" give "PROCESSO JUDICIAL N° 15".
        GridAuditoria.DataSource = auditoria.ListarAuditoriaProcesso(IDPrefeitura(), TextoProcesso & lblProcessoNumero.Text)
        GridAuditoria.DataMember = "TbAuditoria"
        GridAuditoria.DataBind()
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only where the markup wires it to the grid's page change;
    ''' rebinding applies the new index.
    ''' </summary>
    Public Sub AlteraPagina(ByVal sender As Object, ByVal e As DataGridPageChangedEventArgs)
        GridAuditoria.CurrentPageIndex = e.NewPageIndex
        PopulaGrid()
    End Sub

    Protected Sub GridAuditoria_ItemCommand(ByVal source As Object, ByVal e As DataGridCommandEventArgs) Handles GridAuditoria.ItemCommand
        ' Cell 0 of the clicked row must hold the action id and cell 1 the date, so the grid's
        ' column order fixes these positions.
        If e.CommandName = "DETALHE" Then
            Dim cript As New Criptografia
            Response.Redirect(PaginaDetalhe & "?idproc=" & cript.CriptografarURL(lblIDProc.Text, "#!$a36?@") &
                              "&idacao=" & cript.CriptografarURL(e.Item.Cells(0).Text, "#!$a36?@") &
                              "&iduser=" & cript.CriptografarURL(lblIDUsuario.Text, "#!$a36?@") &
                              "&numproc=" & cript.CriptografarURL(lblProcessoNumero.Text, "#!$a36?@") &
                              "&data=" & cript.CriptografarURL(e.Item.Cells(1).Text, "#!$a36?@"))
        End If
    End Sub

    Protected Sub ImageButton2_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        Response.Redirect(PaginaProcessos)
    End Sub

End Class
