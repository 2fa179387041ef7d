<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../AbrirMensagem.aspx.vb" Inherits="TELBEVIA.AbrirMensagem" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Mensagem</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Mensagem</h2>
        <table>
            <tr><td>De:</td><td><asp:Label ID="lblRemetente" runat="server" /></td></tr>
            <tr><td>Para:</td><td><asp:Label ID="lblDestinatario" runat="server" /></td></tr>
            <tr><td>Data:</td><td><asp:Label ID="lblData" runat="server" /></td></tr>
            <tr><td>Assunto:</td><td><asp:TextBox ID="txtAssunto" runat="server" ReadOnly="True" Width="500px" /></td></tr>
            <tr><td>Mensagem:</td><td><asp:TextBox ID="txtMensagem" runat="server" ReadOnly="True" TextMode="MultiLine" Rows="15" Width="500px" /></td></tr>
        </table>
        <p><a href="javascript:window.close()">Fechar</a></p>
    </form>
</body>
</html>
