<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../NovoRelatGestor1.aspx.vb" Inherits="TELBEVIA.NovoRelatGestor1" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Relatório do Gestor</title>
    <script src="../formatar.js"></script>
</head>
<body>
    <form id="form1" runat="server">
        <asp:Image ID="imgPrefeitura" runat="server" AlternateText="Prefeitura" />
        <asp:Image ID="Image1" runat="server" Visible="False" />
        <h3>Relatório do Gestor</h3>
        <p>Usuário: <asp:Label ID="lblLogin" runat="server" /> <asp:Label ID="lblPrefeitura" runat="server" /></p>
        <p><asp:ImageButton ID="btnImprimir" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Imprimir" /> Imprimir
            <asp:ImageButton ID="btnFechar" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Fechar" /> Fechar</p>
        <div id="Resumo" runat="server">
            <table>
                <tr><td>Processos administrativos</td><td><asp:LinkButton ID="LinkButton1" runat="server" /></td></tr>
                <tr><td>Processos judiciais</td><td><asp:LinkButton ID="LinkButton2" runat="server" /></td></tr>
                <tr><td>Processos judiciais não vinculados a processo administrativo</td><td><asp:LinkButton ID="LinkButton3" runat="server" /></td></tr>
                <tr><td>Precatórios</td><td><asp:LinkButton ID="LinkButton4" runat="server" /></td></tr>
                <tr><td>Correspondências</td><td><asp:LinkButton ID="LinkButton5" runat="server" /></td></tr>
                <tr><td>Total de processos (administrativos e judiciais)</td><td><asp:Label ID="lkbTotal" runat="server" /></td></tr>
            </table>
            <h4>Interno</h4>
            <table>
                <tr><td>Processos principais em andamento na SNIJ</td><td><asp:LinkButton ID="LinkButton7" runat="server" /></td></tr>
                <tr><td>Processos apensos em andamento na SNIJ</td><td><asp:LinkButton ID="LinkButton8" runat="server" /></td></tr>
                <tr><td>Processos principais em andamento enviados a outras secretarias</td><td><asp:LinkButton ID="LinkButton9" runat="server" /></td></tr>
                <tr><td>Processos principais enviados ao arquivo geral</td><td><asp:LinkButton ID="LinkButton10" runat="server" /></td></tr>
                <tr><td>Processos apensos enviados ao arquivo geral</td><td><asp:LinkButton ID="LinkButton11" runat="server" /></td></tr>
            </table>
            <h4>Judiciário</h4>
            <table>
                <tr><td>Processos principais em andamento na SNIJ</td><td><asp:LinkButton ID="LinkButton12" runat="server" /></td></tr>
                <tr><td>Processos apensos em andamento em outras secretarias</td><td><asp:LinkButton ID="LinkButton13" runat="server" /></td></tr>
                <tr><td>Processos principais enviados ao arquivo geral</td><td><asp:LinkButton ID="LinkButton14" runat="server" /></td></tr>
                <tr><td>Processos principais enviados a outras secretarias</td><td><asp:LinkButton ID="LinkButton15" runat="server" /></td></tr>
            </table>
            <p>Gerado em <asp:Label ID="lblDataHora" runat="server" /></p>
        </div>
        <asp:Label ID="lblIDUser" runat="server" Visible="False" />
        <asp:Label ID="lblIDPrefeitura" runat="server" Visible="False" />
    </form>
</body>
</html>
