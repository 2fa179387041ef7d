<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../AlterarFaseProcJudicial.aspx.vb" Inherits="TELBEVIA.AlterarFaseProcJudicial" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Alterar Andamento</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Alterar Andamento do Processo Judicial</h2>
        <table>
            <tr><td>Andamento:</td>
                <td><asp:TextBox ID="txtAndamento" runat="server" TextMode="MultiLine" Rows="3" Width="400px" />
                    <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtAndamento" ErrorMessage="Informe o andamento." Text="*" /></td></tr>
            <tr><td>Prazo (dias):</td>
                <td><asp:TextBox ID="txtPrazo" runat="server" MaxLength="4" Width="50px" />
                    <asp:RequiredFieldValidator ID="Requiredfieldvalidator2" runat="server" ControlToValidate="txtPrazo" ErrorMessage="Informe o prazo em dias." Text="*" />
                    <asp:LinkButton ID="LinkButton1" runat="server" Text="Ver data do prazo" CausesValidation="False" />
                    <asp:Label ID="lblPrazoData" runat="server" /></td></tr>
            <tr><td>Aviso por SMS:</td>
                <td><asp:DropDownList ID="ddlExpAviso" runat="server"><asp:ListItem>NÃO</asp:ListItem><asp:ListItem>SIM</asp:ListItem></asp:DropDownList></td></tr>
            <tr><td></td>
                <td><asp:ImageButton ID="ImageButton1" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Salvar" /> Salvar
                    <asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" CausesValidation="False" /> Voltar</td></tr>
        </table>
        <asp:ValidationSummary ID="Validationsummary2" runat="server" />
        <asp:Label ID="lblMsg" runat="server" ForeColor="Red" />
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lblIDProcesso" runat="server" Visible="False" />
        <asp:Label ID="lblIDFase" runat="server" Visible="False" />
    </form>
</body>
</html>
