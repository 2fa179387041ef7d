<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../AlterarAgenda.aspx.vb" Inherits="TELBEVIA.AlterarAgenda" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Alterar Compromisso</title>
    <script src="../formatar.js"></script>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Alterar Compromisso</h2>
        <table>
            <tr>
                <td>Assunto:</td>
                <td><asp:TextBox ID="txtAssunto" runat="server" MaxLength="200" Width="400px" />
                    <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtAssunto" ErrorMessage="Informe o assunto." Text="*" /></td>
            </tr>
            <tr>
                <td>Referência:</td>
                <td><asp:TextBox ID="txtReferencia" runat="server" MaxLength="200" Width="400px" />
                    <asp:RequiredFieldValidator ID="RequiredFieldValidator2" runat="server" ControlToValidate="txtReferencia" ErrorMessage="Informe a referência." Text="*" /></td>
            </tr>
            <tr>
                <td>Providência:</td>
                <td><asp:TextBox ID="txtProvidencia" runat="server" MaxLength="500" Width="400px" />
                    <asp:RequiredFieldValidator ID="RequiredFieldValidator3" runat="server" ControlToValidate="txtProvidencia" ErrorMessage="Informe a providência." Text="*" /></td>
            </tr>
            <tr>
                <td>Data:</td>
                <td><asp:TextBox ID="txtData" runat="server" MaxLength="10" Width="90px" />
                    <asp:RequiredFieldValidator ID="RequiredFieldValidator4" runat="server" ControlToValidate="txtData" ErrorMessage="Informe a data." Text="*" />
                    Hora: <asp:TextBox ID="txtHora" runat="server" MaxLength="5" Width="50px" />
                    <asp:RequiredFieldValidator ID="RequiredFieldValidator5" runat="server" ControlToValidate="txtHora" ErrorMessage="Informe a hora." Text="*" /></td>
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
        <asp:Label ID="lblIDAgenda" runat="server" Visible="False" />
    </form>
</body>
</html>
