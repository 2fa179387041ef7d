<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../LerPublicacao.aspx.vb" Inherits="TELBEVIA.LerPublicacao" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Publicação</title>
</head>
<body>
    <form id="form1" runat="server">
        <asp:Image ID="imgPrefeitura" runat="server" AlternateText="Prefeitura" />
        <h3><asp:Label ID="Label1" runat="server" Text="Publicação" /></h3>
        <p><asp:Label ID="lblProcJudicial" runat="server" /></p>
        <p><asp:Label ID="lblDataPublicacao" runat="server" /></p>
        <p><asp:Label ID="lblData" runat="server" /></p>
        <p><asp:Label ID="Label2" runat="server" Text="Teor da publicação:" /></p>
        <asp:DataGrid ID="DataGrid1" runat="server" AutoGenerateColumns="False" ShowHeader="False">
            <Columns>
                <asp:BoundColumn DataField="Teor" />
            </Columns>
        </asp:DataGrid>
        <p><asp:ImageButton ID="btnImprimir" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Imprimir" /> Imprimir
           <a href="javascript:window.close()">Fechar</a></p>
        <asp:Label ID="lblIDPublicacao" runat="server" Visible="False" />
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
    </form>
</body>
</html>
