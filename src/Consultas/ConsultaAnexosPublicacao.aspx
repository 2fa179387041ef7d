<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../ConsultaAnexosPublicacao.aspx.vb" Inherits="TELBEVIA.ConsultaAnexosPublicacao" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Anexos da publicação</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Anexos da publicação</h2>
        <table>
            <tr><td>Processo nº:</td><td><asp:Label ID="lblNum" runat="server" /></td></tr>
            <tr><td>Data da publicação:</td><td><asp:Label ID="lblData" runat="server" /></td></tr>
        </table>
        <asp:DataGrid ID="GridArquivos" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="10" OnPageIndexChanged="AlteraPagina">
            <PagerStyle Mode="NumericPages" />
            <Columns>
                <asp:BoundColumn DataField="IDArquivo" HeaderText="Código" />
                <asp:BoundColumn DataField="Nome" HeaderText="Arquivo" />
                <asp:ButtonColumn CommandName="Edit" Text="Abrir" />
            </Columns>
        </asp:DataGrid>
        <p><asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" /> Voltar</p>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lblIDPublicacao" runat="server" Visible="False" />
        <asp:Label ID="lblIDProcesso" runat="server" Visible="False" />
    </form>
</body>
</html>
