<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../AlterarCorrespondenc.aspx.vb" Inherits="TELBEVIA.AlterarCorrespondenc" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Alterar Correspondência</title>
    <script src="../formatar.js"></script>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Alterar Correspondência</h2>
        <table>
            <tr><td>Remetente:</td><td><asp:DropDownList ID="ddlPartes" runat="server" /></td></tr>
            <tr><td>Espécie:</td><td><asp:DropDownList ID="ddlEspecie" runat="server" />
                Nova espécie (OUTROS1): <asp:TextBox ID="txtNovoDocto" runat="server" MaxLength="100" /></td></tr>
            <tr><td>Documento interno (numeração automática):</td><td><asp:DropDownList ID="ddlNovo" runat="server" AutoPostBack="True">
                <asp:ListItem></asp:ListItem><asp:ListItem>SIM</asp:ListItem><asp:ListItem>NÃO</asp:ListItem></asp:DropDownList></td></tr>
            <tr><td>Número:</td><td><asp:TextBox ID="txtNumProcesso" runat="server" MaxLength="50" />
                <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtNumProcesso" ErrorMessage="Informe o número." Text="*" /></td></tr>
            <tr><td>Data do documento:</td><td><asp:TextBox ID="txtData" runat="server" MaxLength="19" />
                <asp:RequiredFieldValidator ID="Requiredfieldvalidator2" runat="server" ControlToValidate="txtData" ErrorMessage="Informe a data do documento." Text="*" /></td></tr>
            <tr><td>Data de recebimento:</td><td><asp:TextBox ID="txtDataR" runat="server" MaxLength="19" />
                <asp:RequiredFieldValidator ID="Requiredfieldvalidator4" runat="server" ControlToValidate="txtDataR" ErrorMessage="Informe a data de recebimento." Text="*" /></td></tr>
            <tr><td>Assunto:</td><td><asp:TextBox ID="txtAssunto" runat="server" MaxLength="1000" Width="400px" />
                <asp:RequiredFieldValidator ID="Requiredfieldvalidator5" runat="server" ControlToValidate="txtAssunto" ErrorMessage="Informe o assunto." Text="*" /></td></tr>
            <tr><td>Autor:</td><td><asp:TextBox ID="txtAutor" runat="server" MaxLength="150" Width="400px" /></td></tr>
            <tr><td>Destinatário:</td><td><asp:TextBox ID="txtDestinatario" runat="server" MaxLength="150" Width="400px" /></td></tr>
            <tr><td>Andamento:</td><td><asp:TextBox ID="txtAndamento" runat="server" TextMode="MultiLine" Rows="3" Width="400px" /></td></tr>
            <tr><td>Tem processo administrativo:</td><td><asp:DropDownList ID="ddlProcAdmin" runat="server" AutoPostBack="True">
                <asp:ListItem>NÃO</asp:ListItem><asp:ListItem>SIM</asp:ListItem></asp:DropDownList>
                <asp:Label ID="lblNumProcOrigem" runat="server" Text="Nº:" Visible="False" />
                <asp:TextBox ID="txtNumProcOrigem" runat="server" MaxLength="50" Visible="False" />
                <asp:Label ID="lblAnoProc" runat="server" Text="Ano:" Visible="False" />
                <asp:TextBox ID="txtAnoProcesso" runat="server" MaxLength="4" Width="50px" Visible="False" /></td></tr>
            <tr><td>Processo judicial:</td><td><asp:TextBox ID="txtNumProcJud" runat="server" MaxLength="50" /></td></tr>
            <tr>
                <td></td>
                <td><asp:ImageButton ID="ImageButton1" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Salvar" /> Salvar
                    <asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" CausesValidation="False" /> Voltar</td>
            </tr>
        </table>
        <asp:ValidationSummary ID="ValidationSummary1" runat="server" />
        <asp:Label ID="lblMsg" runat="server" ForeColor="Red" />
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lblIDCorresp" runat="server" Visible="False" />
    </form>
</body>
</html>
