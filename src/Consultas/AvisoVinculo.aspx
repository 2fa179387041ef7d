<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../AvisoVinculo.aspx.vb" Inherits="TELBEVIA.AvisoVinculo" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Aviso</title>
</head>
<body>
    <form id="form1" runat="server">
        <p><asp:Label ID="lblMsg" runat="server" /> <a href="javascript:window.close()">Fechar</a></p>
    </form>
</body>
</html>
