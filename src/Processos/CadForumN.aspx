<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../CadForum.aspx.vb" Inherits="TELBEVIA.CadForum" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Órgãos</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Cadastro de Órgãos</h2>
        <table>
            <tr>
                <td>Órgão:</td>
                <td><asp:TextBox ID="txtForum" runat="server" MaxLength="100" Width="300px" />
                    <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtForum" ErrorMessage="Informe o órgão." Text="*" /></td>
            </tr>
            <tr>
                <td></td>
                <td><asp:ImageButton ID="ImageButton1" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Incluir" /> Incluir
                    <asp:ImageButton ID="btnImprimir" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Imprimir lista" CausesValidation="False" /> Imprimir
                    <asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" CausesValidation="False" /> Voltar</td>
            </tr>
            <tr>
                <td>Pesquisar:</td>
                <td><asp:TextBox ID="txtPesquisa" runat="server" MaxLength="100" Width="300px" />
                    <asp:LinkButton ID="lkbPesquisar" runat="server" Text="Pesquisar" CausesValidation="False" /></td>
            </tr>
        </table>
        <asp:ValidationSummary ID="ValidationSummary1" runat="server" />
        <asp:Label ID="lblMsg" runat="server" ForeColor="Red" />
        <p>Total de Órgãos: <asp:Label ID="lblTotal" runat="server" /></p>
        <asp:DataGrid ID="GridVara" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="10" OnPageIndexChanged="AlteraPagina">
            <PagerStyle Mode="NumericPages" />
            <Columns>
                <asp:BoundColumn DataField="IDForum" HeaderText="Código" />
                <asp:BoundColumn DataField="NomeForum" HeaderText="Órgão" />
                <asp:EditCommandColumn EditText="Alterar" CausesValidation="False" />
            </Columns>
        </asp:DataGrid>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lbllk" runat="server" Visible="False" />
    </form>
</body>
</html>
