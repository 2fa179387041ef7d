<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../RemessaProcAdmin.aspx.vb" Inherits="TELBEVIA.RemessaProcAdmin" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Despachar Processo Administrativo</title>
    <script>
        function Confirmar() { return confirm('Confirma o despacho do processo?'); }
    </script>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Despachar Processo Administrativo</h2>
        <table>
            <tr><td>Número:</td><td><asp:Label ID="lblNum" runat="server" /></td></tr>
            <tr><td>Data:</td><td><asp:Label ID="lblData" runat="server" /></td></tr>
            <tr><td>Tipo:</td><td><asp:Label ID="lblTipo" runat="server" />
                <asp:Label ID="lblApenso" runat="server" Text="do processo principal nº" Visible="False" />
                <asp:Label ID="lblPrincipal" runat="server" Visible="False" />
                <asp:Label ID="lblAno" runat="server" Text="ano" Visible="False" />
                <asp:Label ID="lblAnoP" runat="server" Visible="False" /></td></tr>
            <tr><td>Volumes:</td><td><asp:Label ID="lblVolume" runat="server" /></td></tr>
            <tr><td>Assunto:</td><td><asp:Label ID="lblAssunto" runat="server" /></td></tr>
            <tr><td>Classificação:</td><td><asp:Label ID="lblClassific" runat="server" /></td></tr>
            <tr><td>Tem processo judicial:</td><td><asp:Label ID="lblTemProcJud" runat="server" /></td></tr>
            <tr><td>Observação:</td><td><asp:Label ID="lblObs" runat="server" /></td></tr>
            <tr><td>Enviar para:</td><td><asp:DropDownList ID="ddlUsuarios" runat="server" /></td></tr>
            <tr><td>Providência:</td><td><asp:DropDownList ID="ddlProvidencia" runat="server" /></td></tr>
            <tr><td>Prazo (dias):</td><td><asp:TextBox ID="txtPrazo" runat="server" MaxLength="3" Width="50px" />
                <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtPrazo" ErrorMessage="Informe o prazo em dias." Text="*" />
                <asp:LinkButton ID="LinkButton1" runat="server" Text="Calcular data do prazo" CausesValidation="False" />
                <asp:Label ID="lblPrazoData" runat="server" /></td></tr>
            <tr><td>Avisar por SMS:</td><td><asp:DropDownList ID="ddlExpAviso" runat="server"><asp:ListItem>NÃO</asp:ListItem><asp:ListItem>SIM</asp:ListItem></asp:DropDownList></td></tr>
            <tr><td>Avisar por e-mail:</td><td><asp:DropDownList ID="ddlEmail" runat="server" AutoPostBack="True" CausesValidation="False"><asp:ListItem>NÃO</asp:ListItem><asp:ListItem>SIM</asp:ListItem></asp:DropDownList>
                <asp:Label ID="lblEmail" runat="server" Text="E-mail:" Visible="False" />
                <asp:TextBox ID="txtEmail" runat="server" MaxLength="100" Width="250px" Visible="False" /></td></tr>
            <tr>
                <td></td>
                <td><asp:ImageButton ID="btnEnviar" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Despachar" /> Despachar
                    <asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" CausesValidation="False" /> Voltar</td>
            </tr>
        </table>
        <asp:ValidationSummary ID="ValidationSummary1" runat="server" />
        <asp:ValidationSummary ID="Validationsummary2" runat="server" ShowSummary="False" ShowMessageBox="True" />
        <p><asp:Label ID="lblMsg" runat="server" ForeColor="Red" /></p>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lblIDProcesso" runat="server" Visible="False" />
        <asp:Label ID="lbllk" runat="server" Visible="False" />
        <asp:Label ID="lblReceberPor" runat="server" Visible="False" />
    </form>
</body>
</html>
