' Web page listing the sends returned by ListarRelatorioEnvioSMS for the user's municipality over
' a date range. Page_Load checks the session, fills the user and municipality labels and the
' banner, and sets both dates to today. The search button validates the dates and calls
' GeraRelatorio, which binds every row to DataGrid1 and shows the summary. The grid's edit command
' opens a process-history popup chosen by the row's type column, using the ids kept in lblIDUser
' and lblIDPrefeitura.
Partial Public Class NovoRelat10
    Inherits System.Web.UI.Page

#Region " Código gerado pelo Web Form Designer "

    'Esta chamada é exigida pelo Web Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    'OBSERVAÇÃO: A declaração a seguir é exigida pelo Web Form Designer.
    'Não a exclua ou mova.
    Private designerPlaceholderDeclaration As System.Object

    'OBSERVAÇÃO: A instrução a seguir é exigida pelo Web Form Designer
    'Não a modifique usando o editor de códigos.
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: O Web Form Designer exige essa chamada de método
        'Não a modifique utilizando o editor de códigos.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A postback with no user in session means it expired: the controls are dropped, only the
        ' message is written, and Response.End stops the request so no click handler runs.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        ' Lookups happen on the first request only; on postbacks the labels keep their text
        ' through view state.
        If Not IsPostBack Then
            If Session("User") IsNot Nothing Then
                Dim _Prefeitura As New CLSSCPE.Prefeitura
                Dim _User As New CLSSCPE.Usuario

                lblIDUser.Text = Session("User").ToString

                lblLogin.Text = _User.PegaLoginUsuario(Convert.ToInt32(lblIDUser.Text))
                lblIDPrefeitura.Text = _Prefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUser.Text))

                imgPrefeitura.ImageUrl = "../" & _Prefeitura.PegaCaminhoBannerPrefeitura(lblIDPrefeitura.Text)

                Resumo.Visible = False

                btnImprimir.Attributes.Add("onclick", "window.print();")
                btnFechar.Attributes.Add("OnClick", "fechatudo()")

                txtDtInicio.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")
                txtDtFim.Attributes.Add("OnKeyPress", "formatar(this, '##/##/####')")

                ' Both fields start as today's date in the server culture, so a first search
                ' covers one day.
                txtDtInicio.Text = Today.Date
                txtDtFim.Text = txtDtInicio.Text

            Else
                ' Without a session on the first request, the controls are cleared and the message
                ' is written, but the response is not ended here.
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True when the dates can be used and puts any error text in lblMsg, which is cleared
    ''' when msg stays empty. If both fields are empty, the fill-in message is set. Otherwise each
    ''' field must pass Convert.ToDateTime, and a failure sets the format message.
    ''' </summary>
    Function ValidaFiltros()
        Dim _Bool As Boolean = True
        Dim msg As String = ""

        ' The branch runs only when both fields are empty; a single empty field falls through to
        ' the conversion check and fails there.
        If txtDtInicio.Text = "" And txtDtFim.Text = "" Then
            msg &= "- Preecha os campos com o período desejado.<br />"
            _Bool = False
        Else
            Try
                Convert.ToDateTime(txtDtInicio.Text)
                Convert.ToDateTime(txtDtFim.Text)
            Catch ex As Exception
                msg = "- Formato de data informado é inválido.(dd/mm/aaaa)<br />"
                _Bool = False
            End Try
        End If

        lblMsg.Text = msg

        Return _Bool
    End Function


    Private Sub GeraRelatorio()
        Try
            Dim _Relatorio As New CLSSCPE.Relatorio
            Dim _Envios As New CLSSCPE.DsRelatorioSMS

            _Envios = _Relatorio.ListarRelatorioEnvioSMS(Convert.ToInt32(lblIDPrefeitura.Text), txtDtInicio.Text, txtDtFim.Text)

            ' The row count plus one becomes PageSize, so every row fits on one grid page; for
            ' example, 5 rows give total 6.
            Dim total As Integer = _Envios.TbAuditoriaJU.Count + 1

            DataGrid1.PageSize = total

            DataGrid1.DataSource = _Envios.TbAuditoriaJU
            DataGrid1.DataMember = "TbAuditoriaJU"
            DataGrid1.DataBind()

            Dim Soma As String
            ' total is at least 1, so Soma is the row count: 6 gives "5", and an empty result
            ' (total 1) gives "0".
            If total > 1 Then
                Soma = Convert.ToString(total - 1)
            Else
                Soma = "0"
            End If

            lblTotal.Text = "Total  de envios : " & Soma.ToString
            lblDataHora.Text = DateTime.Now.ToString

            Resumo.Visible = True

        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub btnPesquisar_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnPesquisar.Click
        ' IsDate screens both fields first, so ValidaFiltros only sees parseable dates.
        If IsDate(txtDtInicio.Text) And IsDate(txtDtFim.Text) Then
            If ValidaFiltros() Then
                GeraRelatorio()
            End If
        Else
            lblMsg.Text = "Favor preencha os campos de data corretamente."
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' Cell 4 holds the related process id, where "0" means none; cell 3 holds its type.
    ''' </summary>
    Private Sub DataGrid1_EditCommand(ByVal source As Object, ByVal e As System.Web.UI.WebControls.DataGridCommandEventArgs) Handles DataGrid1.EditCommand
        If e.Item.Cells(4).Text <> "0" Then
            lblMsg.Text = ""
            If e.Item.Cells(3).Text = "ADMIN." Then

                Dim _Cript As New CLSSCPE.Criptografia

                ' The process id and the user id both go through CriptografarURL with the same
                ' key, and the script written to the response opens the popup when the page
                ' reloads.
                Dim openProcWindow As String = "<script> window.open('../Consultas/AndamentoAdmin.aspx?idprocesso=" & _Cript.CriptografarURL(e.Item.Cells(4).Text, "<URL_KEY>")
                openProcWindow &= "&iduser=" & _Cript.CriptografarURL(lblIDUser.Text, "<URL_KEY>")
                openProcWindow &= "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
                Response.Write(openProcWindow)
            End If

            If e.Item.Cells(3).Text = "JUDICIAL" Then
                Dim _Cript As New CLSSCPE.Criptografia

                Dim openProcWindow As String = "<script> window.open('../Consultas/AndamentoJudicial.aspx?idprocesso=" & _Cript.CriptografarURL(e.Item.Cells(4).Text, "<URL_KEY>")
                openProcWindow &= "&iduser=" & _Cript.CriptografarURL(lblIDUser.Text, "<URL_KEY>")
                openProcWindow &= "', '', 'height=810, width=750, top=10, left=2, scrollbars=yes, resizable=yes')</script>"
                Response.Write(openProcWindow)
            End If
        Else
            lblMsg.Text = "O Processo Relacionado não pode ser Localizado."
        End If
    End Sub


End Class
