<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../ImprimirListaAssunto.aspx.vb" Inherits="TELBEVIA.ImprimirListaAssunto" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Lista de Assuntos</title>
</head>
<body>
    <div>
        <h2>Lista de Assuntos</h2>
        <asp:Repeater ID="lstassunto" runat="server">
            <HeaderTemplate><table border="1" cellspacing="0" cellpadding="3"><tr><th>Assunto</th></tr></HeaderTemplate>
            <ItemTemplate><tr><td><%# Eval("Assunto") %></td></tr></ItemTemplate>
            <FooterTemplate></table></FooterTemplate>
        </asp:Repeater>
        <p><a href="javascript:window.print()">Imprimir</a></p>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
    </div>
</body>
</html>
