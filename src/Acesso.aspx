<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="Acesso.aspx.vb" Inherits="TELBEVIA.Acesso" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Acesso</title>
</head>
<body>
    <form id="form1" runat="server" defaultbutton="btnEntrar">
        <asp:Image ID="imgPrefeitura" runat="server" AlternateText="Prefeitura" Width="100%" Height="80px" />
        <h2>Controle de Processos</h2>
        <table>
            <tr><td>Login:</td><td><asp:TextBox ID="txtLogin" runat="server" MaxLength="50" /></td></tr>
            <tr><td>Senha:</td><td><asp:TextBox ID="txtSenha" runat="server" TextMode="Password" MaxLength="50" /></td></tr>
            <tr><td></td><td><asp:Button ID="btnEntrar" runat="server" Text="Entrar" /></td></tr>
        </table>
        <asp:Label ID="lblMensagem" runat="server" ForeColor="Red" />
    </form>
</body>
</html>
