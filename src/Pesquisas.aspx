<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="Pesquisas.aspx.vb" Inherits="TELBEVIA.Pesquisas" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Pesquisas</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Pesquisas</h2>
        <div><asp:ImageButton ID="btnExtrato" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Extrato" /> Extrato</div>
        <div><asp:ImageButton ID="btnPublicacoes" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Publicações" /> Publicações</div>
        <div><asp:ImageButton ID="btnArqPublicacoes" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Arquivo de publicações" /> Arquivo de publicações</div>
        <div><asp:ImageButton ID="btnRelatorioAdmin" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Processos administrativos" /> Processos administrativos</div>
        <div><asp:ImageButton ID="btnRelatorioJudicial" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Processos judiciais" /> Processos judiciais</div>
        <span id="t1" runat="server">Relatórios gerais</span>
        <div><asp:ImageButton ID="btnRelatorioPrincipal" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Processos principais" /> Processos principais</div>
        <div><asp:ImageButton ID="btnIncAdmin" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Inclusões administrativas" /> Inclusões administrativas</div>
        <div><asp:ImageButton ID="btnIncJudic" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Inclusões judiciais" /> Inclusões judiciais</div>
        <div><asp:ImageButton ID="btnProdutiv1" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Produtividade" /> Produtividade</div>
        <div><asp:ImageButton ID="btnAcoesSistema" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Ações no sistema" /> Ações no sistema</div>
        <div><asp:ImageButton ID="btnRelatorioDiego" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Classificação" /> Classificação</div>
        <div><asp:ImageButton ID="btnRelatorioSMS" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Envio de SMS" /> Envio de SMS</div>
        <div><asp:ImageButton ID="btnRelatorio" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Relatórios" /> Relatórios</div>
        <div><asp:ImageButton ID="btnRelatorioCartorio" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Cartório" /> Cartório</div>
        <div id="t3" runat="server">Relatórios do supervisor
            <span id="t4" runat="server">Prazos e precatórios</span>
            <span id="t66" runat="server">Precatórios</span>
            <div><asp:ImageButton ID="btnPrecat" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Precatórios" /> Precatórios</div>
            <div><asp:ImageButton ID="btnPrazoProcJud" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Prazos judiciais" /> Prazos judiciais</div>
            <div><asp:ImageButton ID="btnRelatCorresp" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Correspondências" /> Correspondências</div></div>
        <div id="t13" runat="server">Processos parados
            <span id="t14" runat="server"></span>
            <span id="t15" runat="server"></span>
            <span id="t16" runat="server"></span>
            <span id="t55" runat="server">Sem movimento há 30 dias</span>
            <div><asp:ImageButton ID="btnRelatProcSemMovto30" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Sem movimento há 30 dias" /> Sem movimento há 30 dias</div></div>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <span id="t2" runat="server">Assessoria</span>
        <span id="t123" runat="server"></span>
        <span id="Label1" runat="server">Assessor responsável</span>
        <span id="Label6" runat="server">Advogado da prefeitura</span>
        <div><asp:ImageButton ID="btnAssessor" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Assessor responsável" /> Assessor responsável</div>
        <div><asp:ImageButton ID="btnAdvogadoPref" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Advogado da prefeitura" /> Advogado da prefeitura</div>
        <span id="Label2" runat="server">Arquivo interno</span>
        <div><asp:ImageButton ID="btnArqInterno" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Arquivo interno" /> Arquivo interno</div>
        <span id="Label3" runat="server">Processos sem advogado</span>
        <span id="Label4" runat="server">Mais de 30 dias</span>
        <div><asp:ImageButton ID="Imagebutton1" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Processos sem advogado" /> Processos sem advogado</div>
        <div><asp:ImageButton ID="btnRelatProcJudicMais30Dias" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Judiciais há mais de 30 dias" /> Judiciais há mais de 30 dias</div>
        <div><asp:ImageButton ID="btnRelatAdminMais30Dias" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Administrativos há mais de 30 dias" /> Administrativos há mais de 30 dias</div>
        <div><asp:ImageButton ID="btnRelatAdminPendenteReceb" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Pendentes de recebimento" /> Pendentes de recebimento</div>
        <div><asp:ImageButton ID="btnRelatAdmineJudicPorPartes" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Por partes" /> Por partes</div>
        <div><asp:ImageButton ID="btnRelatGestor" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Gestor" /> Gestor</div>
        <span id="label5" runat="server">Por usuário</span>
        <span id="t111" runat="server"></span>
        <span id="t112" runat="server"></span>
        <span id="t113" runat="server"></span>
        <span id="t114" runat="server"></span>
        <span id="t115" runat="server"></span>
        <span id="t116" runat="server"></span>
        <span id="Label7" runat="server"></span>
        <div><asp:ImageButton ID="btnRelatAdmineJudicPorUsuario" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Por usuário" /> Por usuário</div>

        <p><a href="MenuPrincipal.aspx">Menu Principal</a></p>
    </form>
</body>
</html>
