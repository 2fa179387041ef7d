<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../ConsultaDadosAdvogado.aspx.vb" Inherits="TELBEVIA.ConsultaDadosAdvogado" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Dados do Advogado</title>
</head>
<body>
    <form id="form1" runat="server">
        <h3>Dados do Advogado</h3>
        <table>
            <tr><td>Nome:</td><td colspan="3"><asp:Label ID="lblNome" runat="server" /></td></tr>
            <tr><td>OAB:</td><td><asp:Label ID="lblOAB" runat="server" /></td><td>Advogado da prefeitura:</td><td><asp:Label ID="lblAdvogadoPrefeitura" runat="server" /></td></tr>
            <tr><td>CPF:</td><td><asp:Label ID="lblCPF" runat="server" /></td><td>RG:</td><td><asp:Label ID="lblRG" runat="server" /></td></tr>
            <tr><td>Endereço:</td><td><asp:Label ID="lblEndereco" runat="server" />, <asp:Label ID="lblNumero" runat="server" /></td><td>Complemento:</td><td><asp:Label ID="lblComplemento" runat="server" /></td></tr>
            <tr><td>Bairro:</td><td><asp:Label ID="lblBairro" runat="server" /></td><td>CEP:</td><td><asp:Label ID="lblCEP" runat="server" /></td></tr>
            <tr><td>Cidade:</td><td><asp:Label ID="lblCidade" runat="server" /></td><td>UF:</td><td><asp:Label ID="lblEstado" runat="server" /></td></tr>
            <tr><td>Telefone:</td><td><asp:Label ID="lblFone1" runat="server" /></td><td>Telefone recado:</td><td><asp:Label ID="lblFone2" runat="server" /></td></tr>
            <tr><td>Celular:</td><td><asp:Label ID="lblCelular" runat="server" /></td><td>E-mail:</td><td><asp:Label ID="lblEmail" runat="server" /></td></tr>
        </table>
        <p><a href="javascript:window.close()">Fechar</a></p>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lblIDAdvogado" runat="server" Visible="False" />
    </form>
</body>
</html>
