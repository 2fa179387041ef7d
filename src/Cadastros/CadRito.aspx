<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../CadRito.aspx.vb" Inherits="TELBEVIA.CadRito" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Ritos</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Cadastro de Ritos</h2>
        <table>
            <tr>
                <td>Rito:</td>
                <td><asp:TextBox ID="txtRito" runat="server" MaxLength="100" Width="300px" />
                    <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtRito" ErrorMessage="Informe o rito." Text="*" /></td>
            </tr>
            <tr>
                <td></td>
                <td><asp:ImageButton ID="ImageButton1" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Incluir" /> Incluir
                    <asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" CausesValidation="False" /> Voltar</td>
            </tr>
        </table>
        <asp:ValidationSummary ID="ValidationSummary1" runat="server" />
        <asp:Label ID="lblMsg" runat="server" ForeColor="Red" />
        <p><asp:Label ID="lblTotal" runat="server" /></p>
        <asp:DataGrid ID="GridRito" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="10" OnPageIndexChanged="AlteraPagina">
            <PagerStyle Mode="NumericPages" />
            <Columns>
                <asp:BoundColumn DataField="IDRito" HeaderText="Código" />
                <asp:BoundColumn DataField="Rito" HeaderText="Rito" />
                <asp:EditCommandColumn EditText="Alterar" />
                <asp:ButtonColumn CommandName="Delete" Text="Excluir" />
            </Columns>
        </asp:DataGrid>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lbllk" runat="server" Visible="False" />
        <asp:Label ID="lblIDPrefeitura" runat="server" Visible="False" />
    </form>
</body>
</html>
