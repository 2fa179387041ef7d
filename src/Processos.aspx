<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="Processos.aspx.vb" Inherits="TELBEVIA.Processos" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Processos</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Processos</h2>
        <div><asp:ImageButton ID="btnJudicial" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Processos judiciais" /> Processos judiciais</div>
        <div><asp:ImageButton ID="btnAdmin" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Processos administrativos" /> Processos administrativos</div>
        <div><asp:ImageButton ID="btnCorrespondencia" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Correspondências" /> Correspondências</div>
        <div><asp:ImageButton ID="btnPrecatorio" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Precatórios" /> Precatórios</div>
        <div><asp:ImageButton ID="btnDocumentos" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Controle de documentos" /> Controle de documentos</div>

        <p><a href="MenuPrincipal.aspx">Menu Principal</a></p>
    </form>
</body>
</html>
