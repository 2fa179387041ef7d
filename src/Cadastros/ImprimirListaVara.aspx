<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../ImprimirListaVara.aspx.vb" Inherits="TELBEVIA.ImprimirListaVara" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Lista de Varas</title>
</head>
<body>
    <div>
        <h2>Lista de Varas</h2>
        <asp:Repeater ID="lstvara" runat="server">
            <HeaderTemplate><table border="1" cellspacing="0" cellpadding="3"><tr><th>Vara</th></tr></HeaderTemplate>
            <ItemTemplate><tr><td><%# Eval("NomeVara") %></td></tr></ItemTemplate>
            <FooterTemplate></table></FooterTemplate>
        </asp:Repeater>
        <p><a href="javascript:window.print()">Imprimir</a></p>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
    </div>
</body>
</html>
