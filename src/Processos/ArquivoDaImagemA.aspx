<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../ArquivoDaImagemA.aspx.vb" Inherits="TELBEVIA.ArquivoDaImagemA" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Arquivo anexo</title>
</head>
<body>
    <form id="form1" runat="server">
        <asp:Label ID="lblMsg" runat="server" ForeColor="Red" />
    </form>
</body>
</html>
