<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="MeusDados.aspx.vb" Inherits="TELBEVIA.MeusDados" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Meus Dados</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Meus Dados</h2>
        <div><asp:ImageButton ID="btnMeusProcessos" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Meus processos" /> Meus processos</div>
        <div><asp:ImageButton ID="btnEnviar" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Enviar por número" /> Enviar por número</div>
        <div><asp:ImageButton ID="btnReceber" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Receber" /> Receber</div>
        <div><asp:ImageButton ID="btnPublicacoes" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Publicações" /> Publicações</div>
        <div><asp:ImageButton ID="btnMensagens" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Mensagens" /> Mensagens</div>
        <div><asp:ImageButton ID="btnAgenda" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Agenda" /> Agenda</div>

        <p><a href="MenuPrincipal.aspx">Menu Principal</a></p>
    </form>
</body>
</html>
