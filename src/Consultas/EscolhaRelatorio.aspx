<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../EscolhaRelatorio.aspx.vb" Inherits="TELBEVIA.EscolhaRelatorio" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Relatórios</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Relatórios</h2>
        <div><asp:ImageButton ID="btnRelatorioAdmin" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Processos administrativos" /> Processos administrativos</div>
        <div><asp:ImageButton ID="btnRelatorioJudicial" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Processos judiciais" /> Processos judiciais</div>
        <div><asp:ImageButton ID="btnRelatorioPrecatorio" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Precatórios" /> Precatórios</div>
        <p><a href="../Pesquisas.aspx">Pesquisas</a></p>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
    </form>
</body>
</html>
