<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="MenuPrincipal.aspx.vb" Inherits="TELBEVIA.MenuPrincipal" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Menu Principal</title>
</head>
<body>
    <form id="form1" runat="server">
        <asp:Image ID="imgPrefeitura" runat="server" AlternateText="Prefeitura" Width="100%" Height="80px" />
        <asp:Label ID="lblTipo" runat="server" />
        <div id="menu" runat="server">
            <asp:HyperLink ID="hplMeusDados" runat="server" Text="Meus Dados" /> |
            <asp:HyperLink ID="hplCadastros" runat="server" Text="Cadastros" /> |
            <asp:HyperLink ID="hplProcessos" runat="server" Text="Processos" /> |
            <asp:HyperLink ID="hplRemessas" runat="server" Text="Remessas" /> |
            <asp:HyperLink ID="hplPesquisa" runat="server" Text="Pesquisas" />
            <span id="traco1" runat="server">|</span>
            <asp:HyperLink ID="hplLocal" runat="server" Text="Local Físico" />
            <span id="traco2" runat="server">|</span>
            <asp:HyperLink ID="hplSair" runat="server" Text="Sair" />
        </div>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lblIDPrefeitura" runat="server" Visible="False" />
    </form>
</body>
</html>
