<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../Publicacoes.aspx.vb" Inherits="TELBEVIA.Publicacoes" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Publicações</title>
    <script src="../formatar.js"></script>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Publicações</h2>
        <table>
            <tr><td>Pesquisar:</td>
                <td><asp:DropDownList ID="ddlFiltro" runat="server" AutoPostBack="True">
                        <asp:ListItem>TODAS</asp:ListItem>
                        <asp:ListItem>Nº Processo Judicial:</asp:ListItem>
                        <asp:ListItem>Data Publicação:</asp:ListItem>
                    </asp:DropDownList></td></tr>
            <tr><td><asp:Label ID="lblPesquisa" runat="server" Text="TODAS" /></td>
                <td><asp:TextBox ID="txtNumProcesso" runat="server" MaxLength="50" />
                    <asp:Label ID="lblAno" runat="server" Text="Ano:" /> <asp:TextBox ID="txtAno" runat="server" MaxLength="4" Columns="4" /></td></tr>
        </table>
        <p><asp:ImageButton ID="ImageButton1" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Pesquisar" /> Pesquisar</p>
        <p><asp:Label ID="lblMensagem" runat="server" ForeColor="Red" /></p>
        <asp:DataGrid ID="GridPublicacao" runat="server" AutoGenerateColumns="False" AllowPaging="True" OnPageIndexChanged="AlteraPagina">
            <PagerStyle Mode="NumericPages" />
            <Columns>
                <asp:BoundColumn DataField="IDPublicacao" HeaderText="Código" />
                <asp:BoundColumn DataField="Numero" HeaderText="Processo" />
                <asp:BoundColumn DataField="Data" HeaderText="Data da publicação" DataFormatString="{0:dd/MM/yyyy}" />
                <asp:BoundColumn DataField="DataCadastrado" HeaderText="Cadastrada em" DataFormatString="{0:dd/MM/yyyy}" />
                <asp:BoundColumn DataField="Lida" HeaderText="Lida" />
                <asp:ButtonColumn CommandName="Edit" Text="Ler" />
                <asp:ButtonColumn CommandName="Update" Text="Anexos" />
            </Columns>
        </asp:DataGrid>
        <p><asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" /> Voltar</p>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lbllk" runat="server" Visible="False" />
    </form>
</body>
</html>
