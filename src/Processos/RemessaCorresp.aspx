<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../RemessaCorresp.aspx.vb" Inherits="TELBEVIA.RemessaCorresp" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Despachar Correspondência</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Despachar Correspondência</h2>
        <table>
            <tr><td>Espécie:</td><td><asp:Label ID="lblEspecie" runat="server" /></td></tr>
            <tr><td>Número:</td><td><asp:Label ID="lblNum" runat="server" /></td></tr>
            <tr><td>Data do documento:</td><td><asp:Label ID="lblDataDocto" runat="server" /></td></tr>
            <tr><td>Data de recebimento:</td><td><asp:Label ID="lblDataReceb" runat="server" /></td></tr>
            <tr><td>Assunto:</td><td><asp:Label ID="lblAssunto" runat="server" /></td></tr>
            <tr><td>Tem processo administrativo:</td><td><asp:Label ID="lblTemProcAdmin" runat="server" /></td></tr>
            <tr><td>Enviar para:</td><td><asp:DropDownList ID="ddlUsuarios" runat="server" />
                <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="ddlUsuarios" ErrorMessage="Selecione o usuário." Text="*" /></td></tr>
            <tr><td>Providência:</td><td><asp:DropDownList ID="ddlProvidencia" runat="server" /></td></tr>
            <tr><td>Prazo (dias):</td><td><asp:TextBox ID="txtPrazo" runat="server" MaxLength="3" Width="50px" />
                <asp:RequiredFieldValidator ID="Requiredfieldvalidator2" runat="server" ControlToValidate="txtPrazo" ErrorMessage="Informe o prazo em dias." Text="*" />
                <asp:LinkButton ID="LinkButton1" runat="server" Text="Calcular data do prazo" CausesValidation="False" />
                <asp:Label ID="lblPrazoData" runat="server" /></td></tr>
            <tr>
                <td></td>
                <td><asp:ImageButton ID="ImageButton1" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Despachar" /> Despachar
                    <asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" CausesValidation="False" /> Voltar</td>
            </tr>
        </table>
        <asp:ValidationSummary ID="ValidationSummary1" runat="server" />
        <asp:ValidationSummary ID="Validationsummary2" runat="server" ShowSummary="False" ShowMessageBox="True" />
        <asp:Label ID="lblMsg" runat="server" ForeColor="Red" />
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lblIDProcesso" runat="server" Visible="False" />
        <asp:Label ID="lbllk" runat="server" Visible="False" />
    </form>
</body>
</html>
