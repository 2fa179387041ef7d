<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../AlterarUsuario.aspx.vb" Inherits="TELBEVIA.AlterarUsuario" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Alterar Usuário</title>
    <script src="../formatar.js"></script>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Alterar Usuário</h2>
        <table>
            <tr><td>Nome:</td><td><asp:TextBox ID="txtNome" runat="server" MaxLength="100" Width="300px" />
                <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtNome" ErrorMessage="Informe o nome." Text="*" /></td></tr>
            <tr><td>Cargo:</td><td><asp:TextBox ID="txtCargo" runat="server" MaxLength="100" Width="300px" />
                <asp:RequiredFieldValidator ID="RequiredFieldValidator2" runat="server" ControlToValidate="txtCargo" ErrorMessage="Informe o cargo." Text="*" /></td></tr>
            <tr><td>RG:</td><td><asp:TextBox ID="txtRG" runat="server" MaxLength="20" />
                <asp:RequiredFieldValidator ID="RequiredFieldValidator3" runat="server" ControlToValidate="txtRG" ErrorMessage="Informe o RG." Text="*" /></td></tr>
            <tr><td>OAB:</td><td><asp:TextBox ID="txtOAB" runat="server" MaxLength="20" /></td></tr>
            <tr><td>Endereço:</td><td><asp:TextBox ID="txtEndereco" runat="server" MaxLength="100" Width="300px" />
                <asp:RequiredFieldValidator ID="RequiredFieldValidator6" runat="server" ControlToValidate="txtEndereco" ErrorMessage="Informe o endereço." Text="*" /></td></tr>
            <tr><td>Número:</td><td><asp:TextBox ID="txtNum" runat="server" MaxLength="10" />
                <asp:RequiredFieldValidator ID="RequiredFieldValidator7" runat="server" ControlToValidate="txtNum" ErrorMessage="Informe o número." Text="*" /></td></tr>
            <tr><td>Complemento:</td><td><asp:TextBox ID="txtComplemento" runat="server" MaxLength="50" /></td></tr>
            <tr><td>CEP:</td><td><asp:TextBox ID="txtCEP" runat="server" MaxLength="9" />
                <asp:RequiredFieldValidator ID="Requiredfieldvalidator5" runat="server" ControlToValidate="txtCEP" ErrorMessage="Informe o CEP." Text="*" /></td></tr>
            <tr><td>Bairro:</td><td><asp:TextBox ID="txtBairro" runat="server" MaxLength="50" />
                <asp:RequiredFieldValidator ID="Requiredfieldvalidator10" runat="server" ControlToValidate="txtBairro" ErrorMessage="Informe o bairro." Text="*" /></td></tr>
            <tr><td>Cidade:</td><td><asp:TextBox ID="txtCidade" runat="server" MaxLength="50" />
                <asp:RequiredFieldValidator ID="Requiredfieldvalidator4" runat="server" ControlToValidate="txtCidade" ErrorMessage="Informe a cidade." Text="*" /></td></tr>
            <tr><td>Estado:</td><td><asp:DropDownList ID="ddlEstado" runat="server"><asp:ListItem Value=""></asp:ListItem><asp:ListItem>AC</asp:ListItem><asp:ListItem>AL</asp:ListItem><asp:ListItem>AM</asp:ListItem><asp:ListItem>AP</asp:ListItem><asp:ListItem>BA</asp:ListItem><asp:ListItem>CE</asp:ListItem><asp:ListItem>DF</asp:ListItem><asp:ListItem>ES</asp:ListItem><asp:ListItem>GO</asp:ListItem><asp:ListItem>MA</asp:ListItem><asp:ListItem>MG</asp:ListItem><asp:ListItem>MS</asp:ListItem><asp:ListItem>MT</asp:ListItem><asp:ListItem>PA</asp:ListItem><asp:ListItem>PB</asp:ListItem><asp:ListItem>PE</asp:ListItem><asp:ListItem>PI</asp:ListItem><asp:ListItem>PR</asp:ListItem><asp:ListItem>RJ</asp:ListItem><asp:ListItem>RN</asp:ListItem><asp:ListItem>RO</asp:ListItem><asp:ListItem>RR</asp:ListItem><asp:ListItem>RS</asp:ListItem><asp:ListItem>SC</asp:ListItem><asp:ListItem>SE</asp:ListItem><asp:ListItem>SP</asp:ListItem><asp:ListItem>TO</asp:ListItem></asp:DropDownList></td></tr>
            <tr><td>Celular:</td><td><asp:TextBox ID="txtCelular" runat="server" MaxLength="13" />
                <asp:RequiredFieldValidator ID="Requiredfieldvalidator11" runat="server" ControlToValidate="txtCelular" ErrorMessage="Informe o celular." Text="*" /></td></tr>
            <tr><td>Fone residencial:</td><td><asp:TextBox ID="txtFoneRes" runat="server" MaxLength="12" /></td></tr>
            <tr><td>Fone recado:</td><td><asp:TextBox ID="txtFoneRec" runat="server" MaxLength="12" /></td></tr>
            <tr><td>E-mail 1:</td><td><asp:TextBox ID="txtEmail1" runat="server" MaxLength="100" Width="300px" />
                <asp:RequiredFieldValidator ID="Requiredfieldvalidator12" runat="server" ControlToValidate="txtEmail1" ErrorMessage="Informe o e-mail 1." Text="*" /></td></tr>
            <tr><td>E-mail 2:</td><td><asp:TextBox ID="txtEmail2" runat="server" MaxLength="100" Width="300px" /></td></tr>
            <tr><td>Secretaria:</td><td><asp:DropDownList ID="ddlSecretaria" runat="server" /></td></tr>
            <tr><td><asp:Label ID="Label1" runat="server" Text="Perfil:" /></td><td>
                <asp:DropDownList ID="ddlPerfil" runat="server">
                    <asp:ListItem>Supervisor</asp:ListItem>
                    <asp:ListItem>Nível 1</asp:ListItem>
                    <asp:ListItem>Nível 2</asp:ListItem>
                </asp:DropDownList></td></tr>
            <tr><td><asp:Label ID="Label2" runat="server" Text="Ativo:" /></td><td>
                <asp:DropDownList ID="ddlAtivar" runat="server"><asp:ListItem>SIM</asp:ListItem><asp:ListItem>NÃO</asp:ListItem></asp:DropDownList></td></tr>
            <tr><td><asp:Label ID="Label3" runat="server" Text="Assessor:" /></td><td>
                <asp:DropDownList ID="ddlAcessor" runat="server"><asp:ListItem>NÃO</asp:ListItem><asp:ListItem>SIM</asp:ListItem></asp:DropDownList></td></tr>
            <tr><td><asp:Label ID="Label4" runat="server" Text="Cartório:" /></td><td>
                <asp:DropDownList ID="ddlCartorio" runat="server"><asp:ListItem>NÃO</asp:ListItem><asp:ListItem>SIM</asp:ListItem></asp:DropDownList></td></tr>
            <tr><td>Login:</td><td><asp:TextBox ID="txtLogin" runat="server" MaxLength="50" />
                <asp:RequiredFieldValidator ID="RequiredFieldValidator8" runat="server" ControlToValidate="txtLogin" ErrorMessage="Informe o login." Text="*" /></td></tr>
            <tr><td>Senha:</td><td><asp:TextBox ID="txtSenha" runat="server" TextMode="Password" MaxLength="50" />
                <asp:RequiredFieldValidator ID="RequiredFieldValidator9" runat="server" ControlToValidate="txtSenha" ErrorMessage="Informe a senha." Text="*" /></td></tr>
            <tr><td></td><td>
                <asp:ImageButton ID="ImageButton1" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Salvar" /> Salvar
                <asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" CausesValidation="False" /> Voltar</td></tr>
        </table>
        <asp:ValidationSummary ID="ValidationSummary1" runat="server" />
        <asp:Label ID="lblMsg" runat="server" ForeColor="Red" />
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lblIDAlterar" runat="server" Visible="False" />
    </form>
</body>
</html>
