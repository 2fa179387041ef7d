<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../CadEvento.aspx.vb" Inherits="TELBEVIA.CadEvento" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Eventos</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Cadastro de Eventos</h2>
        <table>
            <tr>
                <td>Evento:</td>
                <td><asp:TextBox ID="txtEvento" runat="server" MaxLength="100" Width="300px" />
                    <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtEvento" ErrorMessage="Informe o evento." Text="*" /></td>
            </tr>
            <tr>
                <td></td>
                <td><asp:ImageButton ID="ImageButton1" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Incluir" /> Incluir
                    <asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" CausesValidation="False" /> Voltar</td>
            </tr>
        </table>
        <asp:ValidationSummary ID="ValidationSummary1" runat="server" />
        <asp:Label ID="lblMsg" runat="server" ForeColor="Red" />
        <p><asp:Label ID="lblTotal" runat="server" /></p>
        <%-- Columns 2 and 3 are hidden by the code for non-Supervisors; the page has no edit or delete handler, so they stay empty. --%>
        <asp:DataGrid ID="GridEvento" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="10" OnPageIndexChanged="AlteraPagina">
            <PagerStyle Mode="NumericPages" />
            <Columns>
                <asp:BoundColumn DataField="IDEvento" HeaderText="Código" />
                <asp:BoundColumn DataField="Evento" HeaderText="Evento" />
                <asp:TemplateColumn />
                <asp:TemplateColumn />
            </Columns>
        </asp:DataGrid>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lbllk" runat="server" Visible="False" />
        <asp:Label ID="lblIDPrefeitura" runat="server" Visible="False" />
    </form>
</body>
</html>
