<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../AlterarDocumentos.aspx.vb" Inherits="TELBEVIA.AlterarDocumentos" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Alterar Documento</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Alterar Documento</h2>
        <p><asp:Label ID="lblDocumento" runat="server" Font-Bold="True" /></p>
        <table>
            <tr>
                <td>Data:</td>
                <td><asp:TextBox ID="txtData" runat="server" MaxLength="19" Width="150px" />
                    <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtData" ErrorMessage="Informe a data." Text="*" /></td>
            </tr>
            <tr>
                <td>Assunto:</td>
                <td><asp:TextBox ID="txtAssunto" runat="server" MaxLength="500" Width="400px" />
                    <asp:RequiredFieldValidator ID="RequiredFieldValidator2" runat="server" ControlToValidate="txtAssunto" ErrorMessage="Informe o assunto." Text="*" /></td>
            </tr>
            <tr>
                <td>Destinatário:</td>
                <td><asp:TextBox ID="txtDestinatario" runat="server" MaxLength="200" Width="400px" />
                    <asp:RequiredFieldValidator ID="RequiredFieldValidator3" runat="server" ControlToValidate="txtDestinatario" ErrorMessage="Informe o destinatário." Text="*" /></td>
            </tr>
            <tr>
                <td>Órgão:</td>
                <td><asp:DropDownList ID="ddlOrgao" runat="server" />
                    <asp:RequiredFieldValidator ID="RequiredFieldValidator4" runat="server" ControlToValidate="ddlOrgao" ErrorMessage="Selecione o órgão." Text="*" /></td>
            </tr>
            <tr>
                <td>Referência:</td>
                <td><asp:TextBox ID="txtReferencia" runat="server" MaxLength="200" Width="400px" />
                    <asp:RequiredFieldValidator ID="RequiredFieldValidator5" runat="server" ControlToValidate="txtReferencia" ErrorMessage="Informe a referência." Text="*" /></td>
            </tr>
            <tr>
                <td>Recebido:</td>
                <td><asp:TextBox ID="txtRecebido" runat="server" MaxLength="200" Width="400px" />
                    <asp:RequiredFieldValidator ID="RequiredFieldValidator6" runat="server" ControlToValidate="txtRecebido" ErrorMessage="Informe o recebido." Text="*" /></td>
            </tr>
            <tr>
                <td>Andamento:</td>
                <td><asp:TextBox ID="txtAndamento" runat="server" TextMode="MultiLine" Rows="3" Width="400px" /></td>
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
        <asp:Label ID="lblIDDocumento" runat="server" Visible="False" />
    </form>
</body>
</html>
