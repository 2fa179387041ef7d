<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../AlterarForum.aspx.vb" Inherits="TELBEVIA.AlterarForum" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Alterar Órgão</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Alterar Órgão</h2>
        <table>
            <tr>
                <td>Órgão:</td>
                <td><asp:TextBox ID="txtForum" runat="server" MaxLength="100" Width="300px" />
                    <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtForum" ErrorMessage="Informe o órgão." Text="*" /></td>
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
        <asp:Label ID="lblIDForum" runat="server" Visible="False" />
    </form>
</body>
</html>
