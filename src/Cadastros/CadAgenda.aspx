<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../CadAgenda.aspx.vb" Inherits="TELBEVIA.CadAgenda" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Agenda</title>
    <script src="../formatar.js"></script>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Agenda</h2>
        <table>
            <tr>
                <td>Assunto:</td>
                <td><asp:TextBox ID="txtAssunto" runat="server" MaxLength="200" Width="400px" />
                    <asp:RequiredFieldValidator ID="RequiredFieldValidator1" runat="server" ControlToValidate="txtAssunto" ErrorMessage="Informe o assunto." Text="*" /></td>
            </tr>
            <tr>
                <td>Referência:</td>
                <td><asp:TextBox ID="txtReferencia" runat="server" MaxLength="200" Width="400px" />
                    <asp:RequiredFieldValidator ID="RequiredFieldValidator6" runat="server" ControlToValidate="txtReferencia" ErrorMessage="Informe a referência." Text="*" /></td>
            </tr>
            <tr>
                <td>Providência:</td>
                <td><asp:TextBox ID="txtProvidencia" runat="server" MaxLength="500" Width="400px" />
                    <asp:RequiredFieldValidator ID="Requiredfieldvalidator5" runat="server" ControlToValidate="txtProvidencia" ErrorMessage="Informe a providência." Text="*" /></td>
            </tr>
            <tr>
                <td>Data:</td>
                <td><asp:TextBox ID="txtData" runat="server" MaxLength="10" Width="90px" />
                    <asp:RequiredFieldValidator ID="Requiredfieldvalidator11" runat="server" ControlToValidate="txtData" ErrorMessage="Informe a data." Text="*" />
                    Hora: <asp:TextBox ID="txtHora" runat="server" MaxLength="5" Width="50px" />
                    <asp:RequiredFieldValidator ID="Requiredfieldvalidator12" runat="server" ControlToValidate="txtHora" ErrorMessage="Informe a hora." Text="*" /></td>
            </tr>
            <tr>
                <td></td>
                <td><asp:ImageButton ID="ImageButton1" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Agendar" /> Agendar
                    <asp:ImageButton ID="btnImprimir" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Imprimir" CausesValidation="False" /> Imprimir
                    <asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" CausesValidation="False" /> Voltar</td>
            </tr>
        </table>
        <asp:ValidationSummary ID="ValidationSummary1" runat="server" />
        <asp:Label ID="lblMsg" runat="server" ForeColor="Red" />
        <p>
            Ordenar por:
            <asp:DropDownList ID="ddlOrdenar" runat="server" AutoPostBack="True">
                <asp:ListItem Value="1">Data</asp:ListItem>
                <asp:ListItem Value="2">Assunto</asp:ListItem>
                <asp:ListItem Value="3">Referência</asp:ListItem>
            </asp:DropDownList>
            &nbsp; Total de compromissos: <asp:Label ID="lblTotal" runat="server" />
        </p>
        <asp:DataGrid ID="GridUsuarios" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="10" OnPageIndexChanged="AlteraPagina">
            <PagerStyle Mode="NumericPages" />
            <Columns>
                <asp:BoundColumn DataField="IDAgenda" HeaderText="Código" />
                <asp:BoundColumn DataField="DataHora" HeaderText="Data" DataFormatString="{0:dd/MM/yyyy HH:mm}" />
                <asp:BoundColumn DataField="Assunto" HeaderText="Assunto" />
                <asp:BoundColumn DataField="Referencia" HeaderText="Referência" />
                <asp:BoundColumn DataField="Providencia" HeaderText="Providência" />
                <asp:ButtonColumn CommandName="Update" Text="Alterar" CausesValidation="False" />
                <asp:ButtonColumn CommandName="Delete" Text="Excluir" CausesValidation="False" />
            </Columns>
        </asp:DataGrid>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
    </form>
</body>
</html>
