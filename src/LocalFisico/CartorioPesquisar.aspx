<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../CartorioPesquisar.aspx.vb" Inherits="TELBEVIA.CartorioPesquisar" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Cartório - Pesquisar</title>
    <script src="../formatar.js"></script>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Cartório - Pesquisar e devolver processos</h2>
        <asp:ValidationSummary ID="ValidationSummary1" runat="server" />
        <table>
            <tr><td>Nº do processo (0 = todos):</td>
                <td><asp:TextBox ID="txtNumProcesso" runat="server" MaxLength="20" Width="100px" />
                    <asp:ImageButton ID="Imagebutton3" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Pesquisar por número" CausesValidation="False" /> Pesquisar</td></tr>
            <tr><td>Interessado:</td>
                <td><asp:TextBox ID="txtInteressado" runat="server" MaxLength="100" Width="250px" />
                    <asp:ImageButton ID="Imagebutton4" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Pesquisar por interessado" CausesValidation="False" /> Pesquisar</td></tr>
            <tr><td>Assunto:</td>
                <td><asp:TextBox ID="txtAssunto" runat="server" MaxLength="200" Width="250px" />
                    <asp:ImageButton ID="Imagebutton5" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Pesquisar por assunto" CausesValidation="False" /> Pesquisar</td></tr>
            <tr><td>Data de autuação:</td>
                <td><asp:TextBox ID="txtData" runat="server" MaxLength="10" Width="90px" />
                    <asp:ImageButton ID="ImageButton1" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Pesquisar por data" CausesValidation="False" /> Pesquisar</td></tr>
            <tr><td>Ordenar por:</td>
                <td><asp:DropDownList ID="ddlOrdenar" runat="server">
                        <asp:ListItem Value="1">Número</asp:ListItem>
                        <asp:ListItem Value="2">Data</asp:ListItem>
                        <asp:ListItem Value="3">Assunto</asp:ListItem>
                    </asp:DropDownList></td></tr>
        </table>
        <p><asp:Label ID="lblMensagem" runat="server" ForeColor="Red" /></p>
        <p>Processos no cartório: <asp:Label ID="lblNumero" runat="server" /></p>
        <%-- The row commands are LinkButtons with IDs: on Mono, the FindControl the code calls in ItemCreated hides a row's unnamed controls (a ButtonColumn's link) from the postback. --%>
        <asp:DataGrid ID="gridLocalFisico" runat="server" AutoGenerateColumns="False" AllowPaging="True">
            <PagerStyle Mode="NumericPages" />
            <Columns>
                <asp:BoundColumn DataField="IDProcessoA" HeaderText="Código" />
                <asp:BoundColumn DataField="Numero" HeaderText="Número" />
                <asp:BoundColumn DataField="Data" HeaderText="Data" DataFormatString="{0:dd/MM/yyyy}" />
                <asp:BoundColumn DataField="Assunto" HeaderText="Assunto" />
                <asp:BoundColumn DataField="Remetente" HeaderText="Enviado por" />
                <asp:TemplateColumn><ItemTemplate><asp:LinkButton ID="lkbAndamento" runat="server" CommandName="Edit" Text="Andamento" CausesValidation="False" /></ItemTemplate></asp:TemplateColumn>
                <asp:TemplateColumn><ItemTemplate><asp:LinkButton ID="lkbDevolver" runat="server" CommandName="Delete" Text="Devolver" CausesValidation="False" /></ItemTemplate></asp:TemplateColumn>
                <asp:TemplateColumn HeaderText="Devolver em lote">
                    <HeaderTemplate><asp:CheckBox ID="ckHeader" runat="server" /></HeaderTemplate>
                    <ItemTemplate><asp:CheckBox ID="ckItem" runat="server" /></ItemTemplate>
                </asp:TemplateColumn>
            </Columns>
        </asp:DataGrid>
        <p><asp:ImageButton ID="Imagebutton6" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Devolver marcados" CausesValidation="False" /> Devolver marcados ao(s) usuário(s)</p>
        <p><asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" CausesValidation="False" /> Voltar</p>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lblIDBusca" runat="server" Visible="False" Text="0" />
    </form>
</body>
</html>
