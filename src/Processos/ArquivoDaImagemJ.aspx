<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../ArquivoDaImagemJ.aspx.vb" Inherits="TELBEVIA.ArquivoDaImagemJ" %>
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
