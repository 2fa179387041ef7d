<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../ImprimirListaAgenda.aspx.vb" Inherits="TELBEVIA.ImprimirListaAgenda" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Agenda</title>
</head>
<body>
    <div>
        <h2>Agenda</h2>
        <asp:Repeater ID="lstagenda" runat="server">
            <HeaderTemplate><table border="1" cellspacing="0" cellpadding="3"><tr><th>Data</th><th>Assunto</th><th>Referência</th><th>Providência</th></tr></HeaderTemplate>
            <ItemTemplate><tr><td><%# Eval("DataHora", "{0:dd/MM/yyyy HH:mm}") %></td><td><%# Eval("Assunto") %></td><td><%# Eval("Referencia") %></td><td><%# Eval("Providencia") %></td></tr></ItemTemplate>
            <FooterTemplate></table></FooterTemplate>
        </asp:Repeater>
        <p><a href="javascript:window.print()">Imprimir</a></p>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
    </div>
</body>
</html>
