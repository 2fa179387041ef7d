Imports CLSSCPE
Imports System.Web.UI
Imports System.Web.UI.WebControls

Public Class Pesquisas
    Inherits System.Web.UI.Page

#Region " Código gerado pelo Web Form Designer "

    'O Designer de Web Form requer essa chamada.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()

    End Sub

    Private designerPlaceholderDeclaration As System.Object

    ''' <summary>
    ''' Runs before Load. The designer routine it calls is empty, so no controls are wired or
    ''' created here.
    ''' </summary>
    Private Sub Page_Init(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Init
        'CODEGEN: O Designer de Web Form requer esse método de chamada
        'Não o modifique usando o editor de códigos.
        InitializeComponent()
    End Sub

#End Region

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A postback with no user in session clears the control tree and writes only the expiry
        ' message. It then calls Response.End, which stops the request before any click handler
        ' below runs. Without this, a handler such as btnRelatorio_Click could run with the
        ' session already gone.
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        ' Visibility is decided only on the first request. On postbacks the Visible flags and
        ' lblIDUsuario.Text come back from view state, so the prefecture and profile lookups are
        ' not repeated.
        If Not IsPostBack Then
            If Not Session.Item("User") Is Nothing Then
                ' The user id is kept in this label so btnRelatorio_Click can read it back on a
                ' postback. Convert.ToInt32 below throws if the session value is not numeric text,
                ' before any visibility is set.
                Me.lblIDUsuario.Text = Session.Item("User")

                Dim PrefID As Integer
                Dim Pr As New Prefeitura
                PrefID = Pr.PegaIDPrefeituraPorUsuario(Convert.ToInt32(Me.lblIDUsuario.Text))

                ' t2 stays visible only when the prefecture id is exactly 3. Every other id,
                ' including 8 and 49, hides it.
                If (PrefID <> 3) Then
                    Me.t2.Visible = False
                End If

                Dim c As New Usuario
                Dim perfil As String

                perfil = c.PegaPerfilUsuario(Convert.ToInt32(Me.lblIDUsuario.Text))

                ' The six controls t3, t4 and t13 to t16 are switched together. Any profile text
                ' other than "Supervisor", including Nothing, hides all six.
                If ((perfil = "Supervisor")) Then
                    Me.t3.Visible = True
                    Me.t13.Visible = True
                    Me.t14.Visible = True
                    Me.t15.Visible = True
                    Me.t16.Visible = True
                    Me.t4.Visible = True
                Else
                    Me.t3.Visible = False
                    Me.t13.Visible = False
                    Me.t14.Visible = False
                    Me.t15.Visible = False
                    Me.t16.Visible = False
                    Me.t4.Visible = False
                End If

                ' This block runs after the profile block and overrides part of it. For example, a
                ' Supervisor with PrefID 8 still loses t3 and t4, while t13 to t16 stay visible.
                ' Moving this block above the profile check would let the Supervisor branch show
                ' t3 and t4 again.
                If (PrefID = 8) Then
                    Me.t1.Visible = False
                    Me.t3.Visible = False
                    Me.t4.Visible = False
                    Me.t55.Visible = False
                    Me.label5.Visible = False
                    Me.t66.Visible = False
                    Me.Label3.Visible = False
                    Me.Label6.Visible = False
                    Me.Label7.Visible = False
                End If

                ' Id 49 hides nearly every option, including all six supervisor controls, whatever
                ' the profile. t2 is listed again even though the first check already hid it,
                ' since 49 is not 3.
                If (PrefID = 49) Then
                    Me.t111.Visible = False
                    Me.t112.Visible = False
                    Me.t113.Visible = False
                    Me.t1.Visible = False
                    Me.t114.Visible = False
                    Me.t115.Visible = False
                    Me.t3.Visible = False
                    Me.t13.Visible = False
                    Me.t14.Visible = False
                    Me.t15.Visible = False
                    Me.t2.Visible = False
                    Me.t16.Visible = False
                    Me.t4.Visible = False
                    Me.t66.Visible = False
                    Me.t116.Visible = False
                    Me.t55.Visible = False
                    Me.Label1.Visible = False
                    Me.Label2.Visible = False
                    Me.Label4.Visible = False
                    Me.Label3.Visible = False
                    Me.label5.Visible = False
                    Me.Label6.Visible = False
                End If
            Else
                'NÃO PERMITE QUE INTRUSOS ADENTREM NO SISTEMA
                Me.Controls.Clear()
                ' Unlike the postback branch, there is no Response.End here. The page finishes its
                ' lifecycle with an empty control tree, so the browser receives only this message.
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Response.Redirect with just a URL ends the current response, so nothing after it in the
    ''' request runs.
    ''' </summary>
    Private Sub btnExtrato_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnExtrato.Click
        Response.Redirect("Consultas/Extrato.aspx")
    End Sub

    Private Sub btnRelatorio_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnRelatorio.Click
        Dim PrefID As Integer
        Dim Pr As New Prefeitura
        ' The prefecture is looked up again at click time from the id held in lblIDUsuario rather
        ' than reused from Page_Load. A change made between page load and click is therefore seen
        ' here.
        PrefID = Pr.PegaIDPrefeituraPorUsuario(Convert.ToInt32(Me.lblIDUsuario.Text))

        ' Only prefecture 8 goes to RelatoriosJ.aspx. Every other id, such as 3 or 49, goes to
        ' EscolhaRelatorio.aspx.
        If PrefID <> 8 Then
            Response.Redirect("Consultas/EscolhaRelatorio.aspx")
        Else
            Response.Redirect("Consultas/RelatoriosJ.aspx")
        End If
    End Sub

    Private Sub btnPublicacoes_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnPublicacoes.Click
        ' The lk=2 query value is passed through unchanged for the target page to read. The
        ' archive button below sends the same value.
        Response.Redirect("Consultas/Publicacoes.aspx?lk=2")
    End Sub

    Private Sub btnArqPublicacoes_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnArqPublicacoes.Click
        Response.Redirect("Consultas/ArquivoPublicacoes.aspx?lk=2")
    End Sub

    ''' <summary>
    ''' This opens a report in a popup instead of navigating away. The script block is written into
    ''' the response ahead of the page markup, so the browser runs window.open when the postback
    ''' reply loads, and this page re-renders behind the new window.
    ''' </summary>
    Private Sub btnRelatorioAdmin_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnRelatorioAdmin.Click
        Dim sScript As String

        sScript = "<script> window.open('Relatorio/NovoRelat1.aspx"
        ' The URL's closing quote starts the second string, so the page name can be swapped
        ' without touching the window settings. The empty window name makes each click open a
        ' fresh window, 1080 by 810, placed at top 10 and left 2, with scrolling and resizing
        ' allowed.
        sScript += "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"

        Response.Write(sScript)

    End Sub

    ''' <summary>
    ''' This uses the same popup pattern as btnRelatorioAdmin_Click; only the report page in the URL
    ''' changes.
    ''' </summary>
    Private Sub btnRelatorioJudicial_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnRelatorioJudicial.Click
        Dim sScript As String

        sScript = "<script> window.open('Relatorio/NovoRelat2.aspx"
        sScript += "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"

        Response.Write(sScript)
    End Sub

    ''' <summary>
    ''' Each remaining handler repeats the full two-part script with its own page. Changing the
    ''' window size or position means editing every copy.
    ''' </summary>
    Private Sub btnRelatorioPrincipal_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnRelatorioPrincipal.Click
        Dim sScript As String

        sScript = "<script> window.open('Relatorio/NovoRelat3.aspx"
        sScript += "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"

        Response.Write(sScript)
    End Sub

    ''' <summary>
    ''' The page number follows the same NovoRelat naming as the handlers above.
    ''' </summary>
    Private Sub btnIncAdmin_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnIncAdmin.Click
        Dim sScript As String

        sScript = "<script> window.open('Relatorio/NovoRelat4.aspx"
        sScript += "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"

        Response.Write(sScript)
    End Sub

    ''' <summary>
    ''' This handler and the one before it differ only in the page number they open.
    ''' </summary>
    Private Sub btnIncJudic_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnIncJudic.Click
        Dim sScript As String

        sScript = "<script> window.open('Relatorio/NovoRelat5.aspx"
        sScript += "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"

        Response.Write(sScript)
    End Sub

    ''' <summary>
    ''' Clicking twice opens two windows, because the window name is empty.
    ''' </summary>
    Private Sub btnProdutiv1_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnProdutiv1.Click
        Dim sScript As String

        sScript = "<script> window.open('Relatorio/NovoRelat6.aspx"
        sScript += "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"

        Response.Write(sScript)
    End Sub

    ''' <summary>
    ''' The script is written during the click event, so it appears in the response before the
    ''' re-rendered form.
    ''' </summary>
    Private Sub btnAcoesSistema_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnAcoesSistema.Click
        Dim sScript As String

        sScript = "<script> window.open('Relatorio/NovoRelat8.aspx"
        sScript += "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"

        Response.Write(sScript)
    End Sub

    Private Sub btnRelatorioDiego_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnRelatorioDiego.Click
        Dim sScript As String

        ' This handler targets NovoRelat9.aspx with the same window features as the others.
        sScript = "<script> window.open('Relatorio/NovoRelat9.aspx"
        sScript += "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"

        Response.Write(sScript)
    End Sub

    Private Sub btnRelatorioSMS_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnRelatorioSMS.Click
        Dim sScript As String

        ' The page opens relative to the current folder, under Relatorio.
        sScript = "<script> window.open('Relatorio/NovoRelat10.aspx"
        sScript += "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"

        Response.Write(sScript)
    End Sub

    Private Sub btnRelatorioCartorio_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnRelatorioCartorio.Click
        Dim sScript As String

        ' This handler works like every other popup handler; no data from the page is passed to
        ' the report.
        sScript = "<script> window.open('Relatorio/NovoRelat11.aspx"
        sScript += "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"

        Response.Write(sScript)
    End Sub

    Private Sub btnPrecat_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnPrecat.Click
        Dim sScript As String

        ' The report URL carries no query string, so the opened page gets no user or prefecture id
        ' from here.
        sScript = "<script> window.open('Relatorio/NovoRelat13.aspx"
        sScript += "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"

        Response.Write(sScript)
    End Sub

    Private Sub btnPrazoProcJud_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnPrazoProcJud.Click
        Dim sScript As String

        ' This handler is identical in shape to the others; only the target number differs.
        sScript = "<script> window.open('Relatorio/NovoRelat15.aspx"
        sScript += "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"

        Response.Write(sScript)
    End Sub

    Private Sub btnRelatCorresp_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnRelatCorresp.Click
        Dim sScript As String

        ' Opening the popup does not depend on which controls Page_Load hid; it runs whenever this
        ' button raises its click.
        sScript = "<script> window.open('Relatorio/NovoRelat16.aspx"
        sScript += "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"

        Response.Write(sScript)
    End Sub

    Private Sub btnRelatProcSemMovto30_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnRelatProcSemMovto30.Click
        Dim sScript As String

        ' This handler uses the same fixed window geometry as the rest.
        sScript = "<script> window.open('Relatorio/NovoRelat17.aspx"
        sScript += "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"

        Response.Write(sScript)
    End Sub

    Private Sub btnAssessor_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnAssessor.Click
        Dim sScript As String

        ' The script string is built fresh on every click; no state is kept between requests.
        sScript = "<script> window.open('Relatorio/NovoRelat18.aspx"
        sScript += "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"

        Response.Write(sScript)
    End Sub

    Private Sub btnAdvogadoPref_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnAdvogadoPref.Click
        Dim sScript As String

        ' This handler targets NovoRelat20.aspx.
        sScript = "<script> window.open('Relatorio/NovoRelat20.aspx"
        sScript += "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"

        Response.Write(sScript)
    End Sub

    Private Sub btnArqInterno_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnArqInterno.Click
        Dim sScript As String

        ' This handler targets NovoRelat22.aspx with the same popup settings.
        sScript = "<script> window.open('Relatorio/NovoRelat22.aspx"
        sScript += "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"

        Response.Write(sScript)
    End Sub

    ''' <summary>
    ''' From here on the handlers are Protected rather than Private. The Handles clause wires them
    ''' either way, and Protected also lets the page's markup refer to them.
    ''' </summary>
    Protected Sub Imagebutton1_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles Imagebutton1.Click
        Dim sScript As String

        sScript = "<script> window.open('Relatorio/NovoRelat23.aspx"
        sScript += "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"

        Response.Write(sScript)
    End Sub

    Protected Sub btnRelatProcJudicMais30Dias_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnRelatProcJudicMais30Dias.Click
        Dim sScript As String

        ' This handler opens NovoRelat24.aspx in a new popup window.
        sScript = "<script> window.open('Relatorio/NovoRelat24.aspx"
        sScript += "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"

        Response.Write(sScript)
    End Sub

    Protected Sub btnRelatAdminMais30Dias_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnRelatAdminMais30Dias.Click
        Dim sScript As String

        ' This handler has the same shape as the preceding one, opening NovoRelat25.aspx.
        sScript = "<script> window.open('Relatorio/NovoRelat25.aspx"
        sScript += "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"

        Response.Write(sScript)
    End Sub

    Protected Sub btnRelatAdminPendenteReceb_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnRelatAdminPendenteReceb.Click
        Dim sScript As String

        ' This handler opens NovoRelat26.aspx; nothing on the current page changes apart from the
        ' re-render.
        sScript = "<script> window.open('Relatorio/NovoRelat26.aspx"
        sScript += "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"

        Response.Write(sScript)
    End Sub

    Protected Sub btnRelatAdmineJudicPorPartes_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnRelatAdmineJudicPorPartes.Click
        Dim sScript As String

        ' This handler targets NovoRelat27.aspx.
        sScript = "<script> window.open('Relatorio/NovoRelat27.aspx"
        sScript += "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"

        Response.Write(sScript)
    End Sub

    Protected Sub btnRelatAdmineJudicPorUsuario_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnRelatAdmineJudicPorUsuario.Click
        Dim sScript As String

        ' This handler targets NovoRelat28.aspx.
        sScript = "<script> window.open('Relatorio/NovoRelat28.aspx"
        sScript += "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"

        Response.Write(sScript)
    End Sub

    ''' <summary>
    ''' The last handler leaves the numbered naming and opens NovoRelatGestor1.aspx, with the same
    ''' window size and placement as the others.
    ''' </summary>
    Protected Sub btnRelatGestor_Click(ByVal sender As Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles btnRelatGestor.Click
        Dim sScript As String

        sScript = "<script> window.open('Relatorio/NovoRelatGestor1.aspx"
        sScript += "', '', 'height=810, width=1080, top=10, left=2, scrollbars=yes, resizable=yes')</script>"

        Response.Write(sScript)
    End Sub
End Class
