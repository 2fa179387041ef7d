''' <summary>Users (Cadastros/CadUsuario, AlterarUsuario, ImprimirListaUsuario), as the Supervisor.</summary>
Public Class UsuarioTestes

    ''' <summary>Opens the users screen from the Cadastros menu.</summary>
    Private Shared Function AbrirUsuarios() As Navegador
        Dim n = Navegador.ComoSupervisor()
        n.Abrir("Cadastros.aspx")
        n.ClicarImagem("btnUsuarios")
        Return n
    End Function

    ''' <summary>Fills the add form and clicks Incluir.</summary>
    Public Shared Function Incluir(n As Navegador, login As String, Optional senha As String = "senha1234") As String
        Return n.ClicarImagem("ImageButton1", New Dictionary(Of String, String) From {
            {"txtNome", "USUARIO " & login}, {"txtCargo", "ANALISTA"}, {"txtRG", "1234567"}, {"txtEndereco", "RUA A"},
            {"txtNum", "10"}, {"txtCEP", "01000-000"}, {"txtBairro", "CENTRO"}, {"txtCidade", "SAO PAULO"}, {"ddlEstado", "RJ"},
            {"txtCelular", "11-91234-5678"}, {"txtEmail1", login & "@prefeitura.localhost"}, {"ddlPerfil", "Nível 2"},
            {"txtLogin", login}, {"txtSenha", senha}})
    End Function

    Private Shared Function Pesquisar(n As Navegador, texto As String) As String
        Return n.Postar("lkbPesquisar", New Dictionary(Of String, String) From {{"txtPesquisa", texto}})
    End Function

    ''' <summary>Posts the grid command (0 = Alterar, 1 = Inativar) of the row that shows the login.</summary>
    Private Shared Function Comando(n As Navegador, login As String, indice As Integer) As String
        ' `<tr[^>]*>` followed by the tempered `(?:(?!</tr>).)*?` keeps the match from starting in
        ' an earlier row, so it covers only the row whose cell equals the login; the login is not
        ' escaped, which works for the plain logins used here.
        Dim linha = Regex.Match(n.Pagina, "<tr[^>]*>(?:(?!</tr>).)*?<td>" & login & "</td>.*?</tr>", RegexOptions.Singleline).Value
        ' Accepts either raw or `&#39;`-encoded quotes and takes the indice-th postback target in
        ' the row; if the row is missing, the collection is empty and indexing throws
        ' ArgumentOutOfRangeException.
        Dim alvo = Regex.Matches(linha, "__doPostBack\((?:'|&#39;)([^'&]+)")(indice).Groups(1).Value
        Return n.Postar(alvo)
    End Function

    <Fact>
    Public Sub ListaTodosOsUsuarios()
        Dim n = AbrirUsuarios()
        Assert.EndsWith("/Cadastros/CadUsuario.aspx", n.Endereco.AbsolutePath)
        Assert.Contains("SECRETARIA DOS NEGÓCIOS JURÍDICOS", n.Pagina)
        Pesquisar(n, "")
        Assert.Contains("SUPERVISOR DO SISTEMA", n.Pagina)
        Assert.Contains("USUÁRIO NÍVEL 2", n.Pagina)
    End Sub

    <Fact>
    Public Sub PesquisaPorNome()
        Dim n = AbrirUsuarios()
        ' The lower-case "nível" finds "USUÁRIO NÍVEL 2", so the search ignores case.
        Pesquisar(n, "nível")
        Assert.Contains("USUÁRIO NÍVEL 2", n.Pagina)
        Assert.DoesNotContain("SUPERVISOR DO SISTEMA", n.Pagina)
    End Sub

    <Fact>
    Public Sub IncluiUsuarioQueEntraComASenha()
        Dim n = AbrirUsuarios()
        Assert.Contains("Usuário incluído com sucesso.", Incluir(n, "inclui1"))
        Assert.Contains("USUARIO INCLUI1", n.Pagina)
        ' A new Navegador with no session proves that the stored password works on a real login.
        Dim novo As New Navegador
        novo.Entrar("inclui1", "senha1234")
        Assert.EndsWith("/MenuPrincipal.aspx", novo.Endereco.AbsolutePath)
    End Sub

    <Fact>
    Public Sub InclusaoRecusaSenhaCurtaELoginRepetido()
        Dim n = AbrirUsuarios()
        Assert.Contains("A senha precisa ter mais do que 7 dígitos.", Incluir(n, "curta1", "1234567"))
        ' "supervisor" is the login used by the seeded session, so this inclusion hits the
        ' duplicate check.
        Assert.Contains("O Usuário já existe.", Incluir(n, "supervisor"))
        Pesquisar(n, "curta1")
        ' Searching for the rejected login shows that the short-password attempt stored nothing.
        Assert.DoesNotContain("USUARIO CURTA1", n.Pagina)
    End Sub

    <Fact>
    Public Sub AlteraUsuarioPelaGradeMantendoASenha()
        Dim n = AbrirUsuarios()
        Incluir(n, "altera1")
        Pesquisar(n, "altera1")
        Comando(n, "altera1", 0)
        Assert.EndsWith("/Cadastros/AlterarUsuario.aspx", n.Endereco.AbsolutePath)
        ' The edit screen is preloaded: the stored name in upper case, and RJ selected in
        ' ddlEstado.
        Assert.Contains("value=""USUARIO ALTERA1""", n.Pagina)
        Assert.Contains("<option selected=""selected"" value=""RJ"">", n.Pagina)
        Assert.Contains("Usuário alterado com sucesso.", n.ClicarImagem("ImageButton1", New Dictionary(Of String, String) From {{"txtNome", "alterado um"}}))
        n.ClicarImagem("ImageButton2")
        Pesquisar(n, "alterado um")
        Assert.Contains("<td>altera1</td>", n.Pagina)
        Dim mesmo As New Navegador
        mesmo.Entrar("altera1", "senha1234")
        Assert.EndsWith("/MenuPrincipal.aspx", mesmo.Endereco.AbsolutePath)
    End Sub

    <Fact>
    Public Sub InativaUsuarioQueNaoEntraMais()
        Dim n = AbrirUsuarios()
        Incluir(n, "inativa1")
        Pesquisar(n, "inativa1")
        Assert.Contains("O Usuário foi inativado com sucesso.", Comando(n, "inativa1", 1))
        ' Assert.Matches uses no Singleline, so `.` stops at line breaks and the login and NÃO
        ' cells must be on the same text line.
        Assert.Matches("<td>inativa1</td>.*?<td>NÃO</td>", n.Pagina)
        Dim inativo As New Navegador
        inativo.Entrar("inativa1", "senha1234")
        ' The inactive user is sent back to Acesso.aspx instead of reaching the main menu.
        Assert.EndsWith("/Acesso.aspx", inativo.Endereco.AbsolutePath)
    End Sub

    <Fact>
    Public Sub ImprimeListaDeUsuarios()
        Dim n = AbrirUsuarios()
        Assert.Contains("window.open('ImprimirListaUsuario.aspx'", n.ClicarImagem("btnImprimir"))
        n.Abrir("Cadastros/ImprimirListaUsuario.aspx")
        Assert.Contains("SUPERVISOR DO SISTEMA", n.Pagina)
        Assert.Contains("<td>usuario</td>", n.Pagina)
    End Sub

    ''' <summary>In a browser (client script): the grid's links post without validating the empty add form,
    ''' and Incluir only validates in its script, leaving the submit to the browser, which a failed validation stops.</summary>
    <Fact>
    Public Sub NoNavegadorAGradeNaoValidaEIncluirNaoSeSubmeteSozinho()
        Dim n As New Navegador(Navegador.Chromium)
        n.Entrar("supervisor", "supervisor123")
        n.Abrir("Cadastros/CadUsuario.aspx")
        ' Pins the exact onclick script that Incluir renders, so any change to its postback
        ' options fails this check.
        Assert.Contains("onclick=""javascript:WebForm_DoPostback(&quot;ImageButton1&quot;,&quot;&quot;,null,false,true,false,false,&quot;&quot;)""", n.Pagina)
        Pesquisar(n, "")
        ' Alterar on the seeded "usuario" row reaches the edit screen even though the add form is
        ' empty.
        Comando(n, "usuario", 0)
        Assert.EndsWith("/Cadastros/AlterarUsuario.aspx", n.Endereco.AbsolutePath)
    End Sub

End Class
