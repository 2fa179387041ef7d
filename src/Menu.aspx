<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="Menu.aspx.vb" Inherits="TELBEVIA.Menu" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos</title>
</head>
<body>
    <form id="form1" runat="server">
    </form>
</body>
</html>
