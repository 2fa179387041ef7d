<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../ImprimirListaUsuario.aspx.vb" Inherits="TELBEVIA.ImprimirListaUsuario" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Lista de Usuários</title>
</head>
<body>
    <h2>Lista de Usuários</h2>
    <table border="1" cellspacing="0" cellpadding="3">
        <tr><th>Nome</th><th>Login</th><th>Perfil</th><th>Cargo</th><th>Secretaria</th><th>E-mail</th><th>Celular</th></tr>
        <asp:Repeater ID="lstusuario" runat="server">
            <ItemTemplate>
                <tr><td><%# Eval("Nome") %></td><td><%# Eval("Login") %></td><td><%# Eval("Perfil") %></td><td><%# Eval("Cargo") %></td><td><%# Eval("Secretaria") %></td><td><%# Eval("Email1") %></td><td><%# Eval("Celular") %></td></tr>
            </ItemTemplate>
        </asp:Repeater>
    </table>
    <p><a href="javascript:window.print()">Imprimir</a></p>
    <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
</body>
</html>
