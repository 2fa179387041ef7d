<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../CadAdvogado.aspx.vb" Inherits="TELBEVIA.CadAdvogado" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Advogados</title>
    <script src="../formatar.js"></script>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Cadastro de Advogados</h2>
        <table>
            <tr><td>Nome:</td><td><asp:TextBox ID="txtNome" runat="server" MaxLength="150" Width="400px" />
                <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtNome" ErrorMessage="Informe o nome." Text="*" /></td></tr>
            <tr><td>OAB:</td><td><asp:TextBox ID="txtOAB" runat="server" MaxLength="15" />
                UF <asp:DropDownList ID="ddlUFOAB" runat="server"><asp:ListItem>AC</asp:ListItem><asp:ListItem>AL</asp:ListItem><asp:ListItem>AM</asp:ListItem><asp:ListItem>AP</asp:ListItem><asp:ListItem>BA</asp:ListItem><asp:ListItem>CE</asp:ListItem><asp:ListItem>DF</asp:ListItem><asp:ListItem>ES</asp:ListItem><asp:ListItem>GO</asp:ListItem><asp:ListItem>MA</asp:ListItem><asp:ListItem>MG</asp:ListItem><asp:ListItem>MS</asp:ListItem><asp:ListItem>MT</asp:ListItem><asp:ListItem>PA</asp:ListItem><asp:ListItem>PB</asp:ListItem><asp:ListItem>PE</asp:ListItem><asp:ListItem>PI</asp:ListItem><asp:ListItem>PR</asp:ListItem><asp:ListItem>RJ</asp:ListItem><asp:ListItem>RN</asp:ListItem><asp:ListItem>RO</asp:ListItem><asp:ListItem>RR</asp:ListItem><asp:ListItem>RS</asp:ListItem><asp:ListItem>SC</asp:ListItem><asp:ListItem>SE</asp:ListItem><asp:ListItem>SP</asp:ListItem><asp:ListItem>TO</asp:ListItem></asp:DropDownList>
                <asp:RequiredFieldValidator ID="RequiredFieldValidator2" runat="server" ControlToValidate="txtOAB" ErrorMessage="Informe o número da OAB." Text="*" /></td></tr>
            <tr><td>CPF:</td><td><asp:TextBox ID="txtCPF" runat="server" MaxLength="14" /></td></tr>
            <tr><td>RG:</td><td><asp:TextBox ID="txtRG" runat="server" MaxLength="20" /></td></tr>
            <tr><td>Endereço:</td><td><asp:TextBox ID="txtEndereco" runat="server" MaxLength="100" Width="400px" />
                Nº <asp:TextBox ID="txtNum" runat="server" MaxLength="10" Width="60px" /></td></tr>
            <tr><td>Complemento:</td><td><asp:TextBox ID="txtComplemento" runat="server" MaxLength="50" /></td></tr>
            <tr><td>CEP:</td><td><asp:TextBox ID="txtCEP" runat="server" MaxLength="9" /></td></tr>
            <tr><td>Bairro:</td><td><asp:TextBox ID="txtBairro" runat="server" MaxLength="50" /></td></tr>
            <tr><td>Cidade:</td><td><asp:TextBox ID="txtCidade" runat="server" MaxLength="50" />
                UF <asp:DropDownList ID="ddlEstado" runat="server"><asp:ListItem>AC</asp:ListItem><asp:ListItem>AL</asp:ListItem><asp:ListItem>AM</asp:ListItem><asp:ListItem>AP</asp:ListItem><asp:ListItem>BA</asp:ListItem><asp:ListItem>CE</asp:ListItem><asp:ListItem>DF</asp:ListItem><asp:ListItem>ES</asp:ListItem><asp:ListItem>GO</asp:ListItem><asp:ListItem>MA</asp:ListItem><asp:ListItem>MG</asp:ListItem><asp:ListItem>MS</asp:ListItem><asp:ListItem>MT</asp:ListItem><asp:ListItem>PA</asp:ListItem><asp:ListItem>PB</asp:ListItem><asp:ListItem>PE</asp:ListItem><asp:ListItem>PI</asp:ListItem><asp:ListItem>PR</asp:ListItem><asp:ListItem>RJ</asp:ListItem><asp:ListItem>RN</asp:ListItem><asp:ListItem>RO</asp:ListItem><asp:ListItem>RR</asp:ListItem><asp:ListItem>RS</asp:ListItem><asp:ListItem>SC</asp:ListItem><asp:ListItem>SE</asp:ListItem><asp:ListItem>SP</asp:ListItem><asp:ListItem>TO</asp:ListItem></asp:DropDownList></td></tr>
            <tr><td>Celular:</td><td><asp:TextBox ID="txtCelular" runat="server" MaxLength="12" /></td></tr>
            <tr><td>Telefone:</td><td><asp:TextBox ID="txtFoneRes" runat="server" MaxLength="12" /></td></tr>
            <tr><td>Telefone recado:</td><td><asp:TextBox ID="txtFoneRec" runat="server" MaxLength="12" /></td></tr>
            <tr><td>E-mail:</td><td><asp:TextBox ID="txtEmail" runat="server" MaxLength="100" Width="300px" /></td></tr>
            <tr><td>Advogado da prefeitura:</td><td><asp:DropDownList ID="ddlPref" runat="server"><asp:ListItem>NÃO</asp:ListItem><asp:ListItem>SIM</asp:ListItem></asp:DropDownList></td></tr>
            <tr>
                <td></td>
                <td><asp:ImageButton ID="ImageButton1" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Incluir" /> Incluir
                    <asp:ImageButton ID="btnImprimir" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Imprimir lista" CausesValidation="False" /> Imprimir
                    <asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" CausesValidation="False" /> Voltar</td>
            </tr>
        </table>
        <asp:ValidationSummary ID="ValidationSummary1" runat="server" />
        <asp:Label ID="lblMsg" runat="server" ForeColor="Red" />
        <p>Total de advogados: <asp:Label ID="lblTotal" runat="server" /></p>
        <p>Pesquisar nome: <asp:TextBox ID="txtPesquisa" runat="server" MaxLength="150" />
            <asp:LinkButton ID="lkbPesquisar" runat="server" Text="Pesquisar" CausesValidation="False" /></p>
        <asp:DataGrid ID="GridAdvogados" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="10" OnPageIndexChanged="AlteraPagina">
            <PagerStyle Mode="NumericPages" />
            <Columns>
                <asp:BoundColumn DataField="IDAdvogado" HeaderText="Código" />
                <asp:BoundColumn DataField="Nome" HeaderText="Nome" />
                <asp:BoundColumn DataField="OAB" HeaderText="OAB" />
                <asp:BoundColumn DataField="Ativo" HeaderText="Ativo" />
                <asp:BoundColumn DataField="CPF" HeaderText="CPF" />
                <asp:BoundColumn DataField="Cidade" HeaderText="Cidade" />
                <asp:BoundColumn DataField="AdvogadoPrefeitura" HeaderText="Da prefeitura" />
                <asp:ButtonColumn CommandName="Edit" Text="Alterar" CausesValidation="False" />
                <asp:ButtonColumn CommandName="Delete" Text="Inativar" CausesValidation="False" />
            </Columns>
        </asp:DataGrid>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lbllk" runat="server" Visible="False" />
    </form>
</body>
</html>
