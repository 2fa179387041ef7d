<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../ImprimirListaForum.aspx.vb" Inherits="TELBEVIA.ImprimirListaForum" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Lista de Órgãos</title>
</head>
<body>
    <div>
        <h2>Lista de Órgãos</h2>
        <asp:Repeater ID="orgao" runat="server">
            <HeaderTemplate><table border="1" cellspacing="0" cellpadding="3"><tr><th>Órgão</th></tr></HeaderTemplate>
            <ItemTemplate><tr><td><%# Eval("NomeForum") %></td></tr></ItemTemplate>
            <FooterTemplate></table></FooterTemplate>
        </asp:Repeater>
        <p><a href="javascript:window.print()">Imprimir</a></p>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
    </div>
</body>
</html>
