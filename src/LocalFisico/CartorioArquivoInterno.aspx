<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../CartorioArquivoInterno.aspx.vb" Inherits="TELBEVIA.CartorioArquivoInterno" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Cartório - Arquivo Interno</title>
    <script src="../formatar.js"></script>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Cartório - Arquivo interno</h2>
        <p>Usuário: <asp:Label ID="lblNome" runat="server" /> &nbsp; Data: <asp:Label ID="lblData" runat="server" /></p>
        <table>
            <tr><td>Nº do processo:</td>
                <td><asp:TextBox ID="txtNumProcesso" runat="server" MaxLength="20" Width="100px" />
                    <asp:ImageButton ID="Imagebutton3" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Pesquisar" /> Pesquisar</td></tr>
            <tr><td>Ordenar por:</td>
                <td><asp:DropDownList ID="ddlOrdem" runat="server">
                        <asp:ListItem Value="1">Número</asp:ListItem>
                        <asp:ListItem Value="2">Data</asp:ListItem>
                        <asp:ListItem Value="3">Assunto</asp:ListItem>
                    </asp:DropDownList></td></tr>
        </table>
        <p><asp:Label ID="lblMensagem" runat="server" ForeColor="Red" /></p>
        <p>Processos no cartório: <asp:Label ID="lblNumero" runat="server" /></p>
        <%-- The row commands are LinkButtons with IDs: on Mono, the FindControl the code calls in ItemCreated hides a row's unnamed controls (a ButtonColumn's link) from the postback. --%>
        <asp:DataGrid ID="GridAdmin" runat="server" AutoGenerateColumns="False" AllowPaging="True">
            <PagerStyle Mode="NumericPages" />
            <Columns>
                <asp:BoundColumn DataField="IDProcessoA" HeaderText="Código" />
                <asp:BoundColumn DataField="Numero" HeaderText="Número" />
                <asp:BoundColumn DataField="Data" HeaderText="Data" DataFormatString="{0:dd/MM/yyyy}" />
                <asp:BoundColumn DataField="Assunto" HeaderText="Assunto" />
                <asp:BoundColumn DataField="Remetente" HeaderText="Enviado por" />
                <asp:BoundColumn DataField="ArqInterno" HeaderText="Arquivo interno" />
                <asp:TemplateColumn HeaderText="Arquivar">
                    <HeaderTemplate><asp:CheckBox ID="ckHeader" runat="server" /></HeaderTemplate>
                    <ItemTemplate><asp:CheckBox ID="ckItem" runat="server" /></ItemTemplate>
                </asp:TemplateColumn>
                <asp:TemplateColumn><ItemTemplate><asp:LinkButton ID="lkbAndamento" runat="server" CommandName="Edit" Text="Andamento" /></ItemTemplate></asp:TemplateColumn>
            </Columns>
        </asp:DataGrid>
        <p><asp:ImageButton ID="imgBtReceber" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Salvar arquivo interno" /> Salvar arquivo interno (marcados: SIM, desmarcados: NÃO)</p>
        <p><asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" /> Voltar</p>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
    </form>
</body>
</html>
