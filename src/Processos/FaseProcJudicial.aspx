<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../FaseProcJudicial.aspx.vb" Inherits="TELBEVIA.FaseProcJudicial" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Andamentos do Processo Judicial</title>
    <script src="../formatar.js"></script>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Andamentos do Processo Judicial</h2>
        <table>
            <tr><td>Processo nº:</td><td><asp:Label ID="lblNum" runat="server" /></td><td>Distribuição:</td><td><asp:Label ID="lblData" runat="server" /></td></tr>
            <tr><td>Volumes:</td><td><asp:Label ID="lblVolume" runat="server" /></td><td>Classificação:</td><td><asp:Label ID="lblClassific" runat="server" /></td></tr>
            <tr><td>Ação (assunto):</td><td colspan="3"><asp:Label ID="lblAssunto" runat="server" /></td></tr>
            <tr><td>Observação:</td><td colspan="3"><asp:Label ID="lblObs" runat="server" /></td></tr>
        </table>
        <h3>Novo andamento</h3>
        <table>
            <tr><td>Andamento:</td>
                <td><asp:TextBox ID="txtAndamento" runat="server" TextMode="MultiLine" Rows="3" Width="400px" />
                    <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtAndamento" ErrorMessage="Informe o andamento." Text="*" /></td></tr>
            <tr><td>Prazo (dias):</td>
                <td><asp:TextBox ID="txtPrazo" runat="server" MaxLength="4" Width="50px" />
                    <asp:RequiredFieldValidator ID="Requiredfieldvalidator2" runat="server" ControlToValidate="txtPrazo" ErrorMessage="Informe o prazo em dias." Text="*" />
                    <asp:LinkButton ID="LinkButton1" runat="server" Text="Ver data do prazo" CausesValidation="False" />
                    <asp:Label ID="lblPrazoData" runat="server" /></td></tr>
            <tr><td>Dt. andamento:</td>
                <td><asp:TextBox ID="txtDataCadastro" runat="server" MaxLength="10" Width="90px" />
                    <asp:RequiredFieldValidator ID="Requiredfieldvalidator3" runat="server" ControlToValidate="txtDataCadastro" ErrorMessage="Informe a data do andamento." Text="*" /></td></tr>
            <tr><td>Aviso por SMS:</td>
                <td><asp:DropDownList ID="ddlExpAviso" runat="server"><asp:ListItem>NÃO</asp:ListItem><asp:ListItem>SIM</asp:ListItem></asp:DropDownList></td></tr>
            <tr><td>Aviso por e-mail:</td>
                <td><asp:DropDownList ID="ddlEmail" runat="server" AutoPostBack="True"><asp:ListItem>NÃO</asp:ListItem><asp:ListItem>SIM</asp:ListItem></asp:DropDownList>
                    <asp:Label ID="lblEmail" runat="server" Text="E-mail:" Visible="False" />
                    <asp:TextBox ID="txtEmail" runat="server" MaxLength="100" Width="250px" Visible="False" /></td></tr>
            <tr><td></td>
                <td><asp:ImageButton ID="ImageButton1" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Incluir andamento" /> Incluir
                    <asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" CausesValidation="False" /> Voltar</td></tr>
        </table>
        <asp:ValidationSummary ID="Validationsummary2" runat="server" />
        <asp:Label ID="lblMsg" runat="server" ForeColor="Red" />
        <h3>Andamentos</h3>
        <asp:DataGrid ID="GridFases" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="10" OnPageIndexChanged="AlteraPagina">
            <PagerStyle Mode="NumericPages" />
            <Columns>
                <asp:BoundColumn DataField="IDFase" HeaderText="Código" />
                <asp:BoundColumn DataField="DataHoraEnvio" HeaderText="Data" DataFormatString="{0:dd/MM/yyyy}" />
                <asp:BoundColumn DataField="Andamento" HeaderText="Andamento" />
                <asp:BoundColumn DataField="PrazoData" HeaderText="Prazo" DataFormatString="{0:dd/MM/yyyy}" />
                <asp:ButtonColumn CommandName="Delete" Text="Excluir" CausesValidation="False" />
                <asp:ButtonColumn CommandName="Update" Text="Alterar" CausesValidation="False" />
            </Columns>
        </asp:DataGrid>
        <h3>Publicações</h3>
        <asp:DataGrid ID="GridPublic" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:BoundColumn DataField="IDPublicacao" HeaderText="Código" />
                <asp:BoundColumn DataField="Data" HeaderText="Data" DataFormatString="{0:dd/MM/yyyy}" />
                <asp:BoundColumn DataField="Numero" HeaderText="Processo" />
                <asp:BoundColumn DataField="Lida" HeaderText="Lida" />
                <asp:ButtonColumn CommandName="Edit" Text="Ler" CausesValidation="False" />
            </Columns>
        </asp:DataGrid>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lblIDProcesso" runat="server" Visible="False" />
        <asp:Label ID="lk" runat="server" Visible="False" />
    </form>
</body>
</html>
