<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../NovoRelat18.aspx.vb" Inherits="TELBEVIA.NovoRelat18" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Processos Judiciais por Assessor Responsável</title>
    <script src="../formatar.js"></script>
</head>
<body>
    <form id="form1" runat="server">
        <asp:Image ID="imgPrefeitura" runat="server" AlternateText="Prefeitura" />
        <asp:Image ID="Image1" runat="server" Visible="False" />
        <h3>Processos Judiciais por Assessor Responsável</h3>
        <p>Usuário: <asp:Label ID="lblLogin" runat="server" /> <asp:Label ID="lblPrefeitura" runat="server" /></p>
        <table>
            <tr><td>Ordenar por:</td>
                <td><asp:DropDownList ID="ddlOrdenar" runat="server" AutoPostBack="True"><asp:ListItem Value="1">Assessor</asp:ListItem><asp:ListItem Value="2">Quantidade de processos</asp:ListItem></asp:DropDownList></td></tr>
            <tr><td></td>
                <td><asp:ImageButton ID="btnImprimir" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Imprimir" /> Imprimir
                    <asp:ImageButton ID="btnFechar" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Fechar" /> Fechar</td></tr>
        </table>
        <p><asp:Label ID="lblMsg" runat="server" ForeColor="Red" /></p>
        <div id="Resumo" runat="server"><asp:Label ID="lblTotal" runat="server" /> - Gerado em <asp:Label ID="lblDataHora" runat="server" /></div>
        <asp:DataGrid ID="DataGrid1" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:BoundColumn DataField="Assessor" HeaderText="Assessor responsável" />
                <asp:BoundColumn DataField="Qtdade" HeaderText="Processos" />
                <asp:ButtonColumn CommandName="Edit" Text="Ver processos" />
            </Columns>
        </asp:DataGrid>
        <asp:Label ID="lblIDUser" runat="server" Visible="False" />
        <asp:Label ID="lblIDPrefeitura" runat="server" Visible="False" />
    </form>
</body>
</html>
