<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="Remessas.aspx.vb" Inherits="TELBEVIA.Remessas" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Remessas</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Remessas</h2>
        <div id="t1" runat="server">Processos e correspondências</div>
        <div><asp:ImageButton ID="btnEnviar" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Enviar" /> Enviar</div>
        <div><asp:ImageButton ID="btnReceber" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Receber" /> Receber</div>
        <div><asp:ImageButton ID="btnSolicitacao" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Solicitações de prazo" /> Solicitações de prazo</div>
        <div><asp:ImageButton ID="btnEnviarLote" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Enviar em lote" /> Enviar em lote</div>
        <asp:Label ID="lblMensagem" runat="server" ForeColor="Red" />
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />

        <p><a href="MenuPrincipal.aspx">Menu Principal</a></p>
    </form>
</body>
</html>
