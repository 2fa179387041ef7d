<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../AlterarRito.aspx.vb" Inherits="TELBEVIA.AlterarRito" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Alterar Rito</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Alterar Rito</h2>
        <table>
            <tr>
                <td>Rito:</td>
                <td><asp:TextBox ID="txtRito" runat="server" MaxLength="100" Width="300px" />
                    <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtRito" ErrorMessage="Informe o rito." Text="*" /></td>
            </tr>
            <tr>
                <td></td>
                <td><asp:ImageButton ID="ImageButton1" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Salvar" /> Salvar
                    <asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" CausesValidation="False" /> Voltar</td>
            </tr>
        </table>
        <asp:ValidationSummary ID="ValidationSummary1" runat="server" />
        <asp:Label ID="lblMsg" runat="server" ForeColor="Red" />
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lbllk" runat="server" Visible="False" />
        <asp:Label ID="lblIDRito" runat="server" Visible="False" />
    </form>
</body>
</html>
