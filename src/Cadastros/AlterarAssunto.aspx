<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../AlterarAssunto.aspx.vb" Inherits="TELBEVIA.AlterarAssunto" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Alterar Assunto</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Alterar Assunto</h2>
        <table>
            <tr>
                <td>Assunto:</td>
                <td><asp:TextBox ID="txtAssunto" runat="server" MaxLength="200" Width="300px" />
                    <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtAssunto" ErrorMessage="Informe o assunto." Text="*" /></td>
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
        <asp:Label ID="lblIDAssunto" runat="server" Visible="False" />
    </form>
</body>
</html>
