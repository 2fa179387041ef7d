<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="LocalFisico.aspx.vb" Inherits="TELBEVIA.LocalFisico" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Local Físico</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Local Físico - Cartório</h2>
        <div><asp:ImageButton ID="btnReceber" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Receber processos no cartório" /> Receber processos no cartório</div>
        <div><asp:ImageButton ID="btnPesquisar" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Pesquisar e devolver processos" /> Pesquisar e devolver processos</div>
        <div><asp:ImageButton ID="btnArquivoInterno" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Arquivo interno" /> Arquivo interno</div>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />

        <p><a href="MenuPrincipal.aspx">Menu Principal</a></p>
    </form>
</body>
</html>
