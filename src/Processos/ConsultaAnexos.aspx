<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../ConsultaAnexos.aspx.vb" Inherits="TELBEVIA.ConsultaAnexos" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Arquivos Anexos</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Arquivos anexos</h2>
        <table>
            <tr><td>Processo nº:</td><td><asp:Label ID="lblNum" runat="server" /></td></tr>
            <tr><td>Volumes:</td><td><asp:Label ID="lblVolume" runat="server" /></td></tr>
            <tr><td>Assunto:</td><td><asp:Label ID="lblAssunto" runat="server" /></td></tr>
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
        <asp:Label ID="lblIDProcesso" runat="server" Visible="False" />
        <asp:Label ID="lblIDTipo" runat="server" Visible="False" />
    </form>
</body>
</html>
