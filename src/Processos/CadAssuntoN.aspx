<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../CadAssunto.aspx.vb" Inherits="TELBEVIA.CadAssunto" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Assuntos</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Cadastro de Assuntos</h2>
        <table>
            <tr>
                <td>Assunto:</td>
                <td><asp:TextBox ID="txtAssunto" runat="server" MaxLength="200" Width="300px" />
                    <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtAssunto" ErrorMessage="Informe o assunto." Text="*" /></td>
            </tr>
            <tr>
                <td></td>
                <td><asp:ImageButton ID="ImageButton1" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Incluir" /> Incluir
                    <asp:ImageButton ID="btnImprimir" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Imprimir lista" CausesValidation="False" /> Imprimir
                    <asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" CausesValidation="False" /> Voltar</td>
            </tr>
            <tr>
                <td>Pesquisar:</td>
                <td><asp:TextBox ID="txtPesquisa" runat="server" MaxLength="200" Width="300px" />
                    <asp:LinkButton ID="lkbPesquisar" runat="server" Text="Pesquisar" CausesValidation="False" /></td>
            </tr>
        </table>
        <asp:ValidationSummary ID="ValidationSummary1" runat="server" />
        <asp:Label ID="lblMsg" runat="server" ForeColor="Red" />
        <p>Total de Assuntos: <asp:Label ID="lblTotal" runat="server" /></p>
        <asp:DataGrid ID="GridAssuntos" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="10" OnPageIndexChanged="AlteraPagina">
            <PagerStyle Mode="NumericPages" />
            <Columns>
                <asp:BoundColumn DataField="IDAssunto" HeaderText="Código" />
                <asp:BoundColumn DataField="Assunto" HeaderText="Assunto" />
                <asp:EditCommandColumn EditText="Alterar" CausesValidation="False" />
                <asp:ButtonColumn CommandName="Delete" Text="Inativar" CausesValidation="False" />
            </Columns>
        </asp:DataGrid>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lbllk" runat="server" Visible="False" />
    </form>
</body>
</html>
