Imports System
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Web
Imports System.Web.SessionState
Imports System.Web.UI
Imports System.Web.UI.WebControls

Imports System.Configuration.ConfigurationSettings

Imports CLSSCPE
Imports System.Diagnostics

''' <summary>
''' Shows the attached files of one process, either administrative (type "1") or judicial (type
''' "2"), for the logged-in user. On first load it decrypts the process and type ids from the query
''' string and stores them, with the user id, in labels. Every later step reads its ids from those
''' labels, so they must be filled before CarregaDados and CarregaDatagrid run. The header, file
''' grid, viewer pop-up and back button all branch on the type label.
''' </summary>
Public Class ConsultaAnexos
    Inherits System.Web.UI.Page

#Region " Web Form Designer Generated Code "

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
        If Session("User") Is Nothing Then
            ' Clearing the controls leaves only the written message in the response; Response.End
            ' then stops the request so nothing below runs without a user.
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If IsPostBack = False Then
            Dim Criptografia As New CLSSCPE.Criptografia

            lblIDUsuario.Text = CStr(Session("User"))
            ' A missing query-string key makes .ToString fail, and the decrypted text must be
            ' numeric for the later Convert.ToInt32 calls.
            lblIDProcesso.Text = Criptografia.DescriptografarURL(Request.QueryString("idprocesso").ToString, "<chave-url>")
            lblIDTipo.Text = Criptografia.DescriptografarURL(Request.QueryString("idtipo").ToString, "<chave-url>")

            CarregaDados()

            CarregaDatagrid()

        End If
    End Sub

    Private Sub CarregaDatagrid()
        Dim dsarq As New CLSSCPE.DsArquivoAnexo
        Dim objarq As New CLSSCPE.ArquivoAnexo
        Dim idt As Integer

        If lblIDTipo.Text = "1" Then
            idt = 1
        End If

        If lblIDTipo.Text = "2" Then
            idt = 2
        End If

        ' If the type label is neither "1" nor "2", idt keeps the Integer default of 0.
        dsarq = objarq.ListarArquivosAnexados(idt, Convert.ToInt32(lblIDProcesso.Text))

        GridArquivos.DataSource = dsarq
        ' The data set can hold several tables, so the grid is pointed at TbArquivoAnexo by name.
        GridArquivos.DataMember = "TbArquivoAnexo"
        GridArquivos.DataBind()

    End Sub

    Sub AlteraPagina(ByVal sender As Object, ByVal e As DataGridPageChangedEventArgs)
        ' The data is fetched again on each page change, so the grid must be rebound for the new
        ' page to show.
        GridArquivos.CurrentPageIndex = e.NewPageIndex
        CarregaDatagrid()
    End Sub

    Private Sub CarregaDados()
        If lblIDTipo.Text = "1" Then
            Dim objprocadmin As New ProcessoAdministrativo
            Dim dspadm As New DsProcessoAJU
            Dim objpref As New Prefeitura
            Dim idpref As Integer

            ' The prefecture is looked up from the user, so the process query is limited to that
            ' user's prefecture.
            idpref = objpref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

            dspadm = objprocadmin.ListarProcessoAdmin(idpref, Convert.ToInt32(lblIDProcesso.Text))

            ' Only the first row is read, and an empty result makes the (0) index throw.
            lblNum.Text = dspadm.TbProcessoAJU(0).Numero()
            lblVolume.Text = dspadm.TbProcessoAJU(0).QtdeVolume()
            lblAssunto.Text = dspadm.TbProcessoAJU(0).Assunto()
        End If


        If lblIDTipo.Text = "2" Then
            Dim objprocjud As New ProcessoJudicial
            Dim dspjud As New DsProcessoJJU
            Dim objpref As New Prefeitura
            Dim idpref As Integer

            idpref = objpref.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

            dspjud = objprocjud.ListarProcessoJudic(idpref, Convert.ToInt32(lblIDProcesso.Text))

            lblNum.Text = dspjud.TbProcessoJJU(0).Numero()
            lblVolume.Text = dspjud.TbProcessoJJU(0).QtdeVolume()
            lblAssunto.Text = dspjud.TbProcessoJJU(0).Assunto()

        End If

    End Sub

    Private Sub GridArquivos_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridArquivos.EditCommand
        Dim novaJanela As String = ""

        If lblIDTipo.Text = "1" Then
            ' UrlEncode leaves apostrophes as they are, so they are replaced with %27 to keep the
            ' value inside the single-quoted JavaScript string. For example, cell text a b'c.pdf
            ' becomes a+b%27c.pdf.
            novaJanela = "<script> window.open('ArquivoDaImagemA.aspx?img=" & HttpUtility.UrlEncode(e.Item.Cells(1).Text).Replace("'", "%27")
            novaJanela &= "', '', 'height=810, width=750, top=10, left=2, scrollbars=no, resizable=no')</script>"
        End If

        If lblIDTipo.Text = "2" Then
            novaJanela = "<script> window.open('ArquivoDaImagemJ.aspx?img=" & HttpUtility.UrlEncode(e.Item.Cells(1).Text).Replace("'", "%27")
            novaJanela &= "', '', 'height=810, width=750, top=10, left=2, scrollbars=no, resizable=no')</script>"
        End If


        ' The script is written straight into the response, so the browser opens the viewer window
        ' when this postback's page loads. If the type matches neither branch, an empty string is
        ' written.
        Response.Write(novaJanela)

    End Sub

    Private Sub GridArquivos_DeleteCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles GridArquivos.DeleteCommand


    End Sub


    Private Sub GridArquivos_ItemDataBound(ByVal sender As Object, ByVal e As System.Web.UI.WebControls.DataGridItemEventArgs) Handles GridArquivos.ItemDataBound
    End Sub

    Private Sub ImageButton2_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click

        If lblIDTipo.Text = "1" Then
            Dim Criptografia As New CLSSCPE.Criptografia
            ' Response.Redirect ends the request by default, so the type "2" check below is not
            ' reached after this branch runs.
            Response.Redirect("ProcAdmin.aspx?iduser=" & Criptografia.CriptografarURL(lblIDUsuario.Text, "<chave-url>"))
        End If

        If lblIDTipo.Text = "2" Then
            Dim Criptografia As New CLSSCPE.Criptografia
            Response.Redirect("ProcJudicial.aspx?iduser=" & Criptografia.CriptografarURL(lblIDUsuario.Text, "<chave-url>"))

        End If
    End Sub

End Class
