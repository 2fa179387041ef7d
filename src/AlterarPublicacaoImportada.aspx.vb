Imports CLSSCPE

''' <summary>
''' Adds a note to one imported publication. Its id, date and case number arrive encrypted in the
''' query string.
''' </summary>
Public Class AlterarPublicacaoImportada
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

    Private Sub Page_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If IsPostBack AndAlso Session("User") Is Nothing Then
            Me.Controls.Clear()
            Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            Response.End()
        End If
        If Not IsPostBack Then
            If Not Session("User") Is Nothing Then
                'Criando uma instância para criptografia
                Dim Criptografar As New Criptografia
                'Carregando o final do login com o conteúdo da Session User

                lblIDUsuario.Text = Session("User")

                ' The values are decrypted with the same "CHAVEURL" key used when linking here.
                ' iddetalhe must decrypt to an integer.
                lblIDDetalhe.Text = Criptografar.DescriptografarURL(Request.QueryString("iddetalhe"), "CHAVEURL")

                lblDtPublicacao.Text = Criptografar.DescriptografarURL(Request.QueryString("dtpublicacao"), "CHAVEURL")

                lblNumProcesso.Text = Criptografar.DescriptografarURL(Request.QueryString("processo"), "CHAVEURL")

                Dim ObjImport As New ImportaPublicacao 'PEGA A OBSERVAÇÃO DA PUBLICAÇÃO E CASO ESTIVER JÁ PREENCHIDA DESABILITA O BOTÃO DE GUARDAR 
                txtObs.Text = ObjImport.PegaObservacaoPublicacao(Convert.ToInt32(lblIDDetalhe.Text)) 'RECUPERANDO OS DADOS DO DETALHE

                ' An existing note locks the form, so this page never overwrites a saved note.
                If txtObs.Text <> "" Then
                    ImageButton1.Enabled = False
                    txtObs.Enabled = False
                Else
                    ' The save posts back only if the Confirmar script returns true.
                    ImageButton1.Attributes.Add("onclick", "return Confirmar()") 'HABILITA A CAIXA DE DIALOGO PARA CONFIRMAR A DIGITAÇÃO
                End If

            Else 'CASO CONTRÁRIO LIMPAR TODOS OS CONTROLES
                Me.Controls.Clear()
                Response.Write("A SESSÃO EXPIROU FAVOR EFETUAR O LOGIN NOVAMENTE")
            End If
        End If
    End Sub

    Private Sub ImageButton1_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton1.Click

        Dim ObjImport As New ImportaPublicacao
        ' The note is saved before the audit entry is written. The date and case number in the
        ' entry come from labels filled on first load.
        ObjImport.AlterarDetalhesArquivoPublicacao(Convert.ToInt32(lblIDDetalhe.Text), txtObs.Text)

        lblMsg.Text = "A observação foi inclusa com sucesso."

        'Instanciando um novo objeto auditoria
        Dim auditoria As New Auditoria
        Dim Prefeitura As New Prefeitura
        Dim idPrefeitura As Integer

        idPrefeitura = Prefeitura.PegaIDPrefeituraPorUsuario(Convert.ToInt32(lblIDUsuario.Text))

        auditoria.RegistrarAcaoEfetuada(idPrefeitura, "USUÁRIO INCLUIU OBSERV. DA PUBLICAÇÃO DO DIA " & (lblDtPublicacao.Text & " PROC. Nº " & (lblNumProcesso.Text)), Convert.ToInt32(lblIDUsuario.Text))
    End Sub

    Private Sub ImageButton2_Click(ByVal sender As System.Object, ByVal e As System.Web.UI.ImageClickEventArgs) Handles ImageButton2.Click
        'Criptografando
        Dim Criptografar As New Criptografia
        'RETORNO: RETORNA PARA A GRADE DO DIA DO MODO QUE A FORA QUANDO EFETUADO O LOGIN
        Response.Redirect("DetalheArquivoPublicacoes.aspx?dtpublicacao=" & Criptografar.CriptografarURL(lblDtPublicacao.Text, "CHAVEURL"))
    End Sub

End Class
