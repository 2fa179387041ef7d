<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="Cadastros.aspx.vb" Inherits="TELBEVIA.Cadastros" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Cadastros</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Cadastros</h2>
        <div><asp:ImageButton ID="btnUsuarios" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Usuários" /> Usuários</div>
        <div id="assunto1" runat="server"><asp:ImageButton ID="btnAssuntos" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Assuntos" /> Assuntos</div>
        <div id="parte1" runat="server"><asp:ImageButton ID="btnPartes" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Partes" /> Partes</div>
        <div id="advogado1" runat="server"><asp:ImageButton ID="btnAdvogados" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Advogados" /> Advogados</div>
        <div id="vara1" runat="server"><asp:ImageButton ID="btnVara" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Varas" /> Varas</div>
        <div id="orgao1" runat="server"><asp:ImageButton ID="btnForum" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Fóruns" /> Fóruns</div>
        <div id="ritos" runat="server"><asp:ImageButton ID="btnRito" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Ritos" /> Ritos</div>
        <div id="eventos" runat="server"><asp:ImageButton ID="btnEvento" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Eventos" /> Eventos</div>
        <div id="prognosticos" runat="server"><asp:ImageButton ID="btnPrognostico" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Prognósticos" /> Prognósticos</div>
        <asp:Label ID="lblMensagem" runat="server" ForeColor="Red" />
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />

        <p><a href="MenuPrincipal.aspx">Menu Principal</a></p>
    </form>
</body>
</html>
