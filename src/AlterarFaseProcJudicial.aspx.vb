Imports System.Data.SqlClient
Imports CLSSCPE

Public Class AlterarFaseProcJudicial
    Inherits System.Web.UI.Page

#Region " Código gerado pelo Web Form Designer "

    'Esta chamada é requerida pelo Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: O Web Form Designer requer esta chamada de método
        'Não a modifique com o editor de código.
        InitializeComponent()
    End Sub

#End Region


    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Without a logged-in user, the page is emptied and only the session-expired message is
        ' sent. Response.End stops the request so that nothing below runs.
        If Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        'Put user code to initialize the page here
        If Not IsPostBack Then

            ' The process and phase ids arrive encrypted in the query string and are decrypted
            ' only on first load. Later postbacks read them back from these labels.
            Dim cFunc As New CLSSCPE.Criptografia

            lblIDUsuario.Text = CStr(Session("User"))
            lblIDProcesso.Text = cFunc.DescriptografarURL(Request.QueryString("idproc").ToString(), "XXXXXXXX")
            lblIDFase.Text = cFunc.DescriptografarURL(Request.QueryString("idfase").ToString(), "XXXXXXXX")

            Dim ObjProc As New CLSSCPE.ProcessoJudicial
            Dim DsFases As New CLSSCPE.DsFasesJU

            ' Loads the phase by its decrypted id and fills the editor from the first row of the
            ' returned table.
            DsFases = ObjProc.ListarFaseProcessoJudicEspecifica(Convert.ToInt32(lblIDFase.Text))

            txtAndamento.Text = DsFases.TbFasesJU(0).Andamento
            txtPrazo.Text = CStr(DsFases.TbFasesJU(0).PrazoDias)
        End If

    End Sub

    Private Sub LinkButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LinkButton1.Click
        If Not txtPrazo.Text = "" Then
            ' Previews the due date as now plus the entered days, so 10 shows the date and time
            ' ten days ahead. A non-numeric entry or one outside the Int16 range throws.
            lblPrazoData.Text = CStr(Date.Now.AddDays(Convert.ToInt16(txtPrazo.Text)))
        End If
    End Sub

    Private Sub ImageButton1_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click
        Dim ObjProc As New CLSSCPE.ProcessoJudicial
        Dim PrazoDias As Integer = Convert.ToInt16(txtPrazo.Text)
        ' The due date is recomputed from the current time at save and is not taken from the
        ' preview label.
        Dim PrazoData As String = CType(Date.Now.AddDays(PrazoDias), String)

        ' The progress text is saved in upper case, together with the days, the computed date
        ' string and the selected alert option.
        ObjProc.AlterarFaseProcessoJudic(Convert.ToInt32(lblIDFase.Text), txtAndamento.Text.ToUpper, PrazoDias, PrazoData, ddlExpAviso.SelectedValue)

        lblMsg.Text = "Andamento alterado com sucesso."

        ' After a save, the fields are cleared and the save button is disabled.
        txtAndamento.Text = ""
        txtPrazo.Text = ""

        ImageButton1.Enabled = False
    End Sub

    Private Sub ImageButton2_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        Dim cFunc As New CLSSCPE.Criptografia
        ' lk added: FaseProcJudicial reads it unguarded and failed without it (back to ProcJudicial).
        Response.Redirect("FaseProcJudicial.aspx?iduser=" & cFunc.CriptografarURL(lblIDUsuario.Text, "XXXXXXXX") & "&idprocesso=" & cFunc.CriptografarURL(lblIDProcesso.Text, "XXXXXXXX") & "&lk=1")
    End Sub
End Class
