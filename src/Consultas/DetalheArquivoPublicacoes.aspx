<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../DetalheArquivoPublicacoes.aspx.vb" Inherits="TELBEVIA.DetalheArquivoPublicacoes" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Publicações do dia</title>
    <script src="../formatar.js"></script>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Publicações do dia <asp:Label ID="lblIDArquivo" runat="server" /></h2>
        <p>Ordenar por: <asp:DropDownList ID="ddlOrdem" runat="server" AutoPostBack="True">
                <asp:ListItem Value="1">Ordem de importação</asp:ListItem>
                <asp:ListItem Value="2">Número do processo</asp:ListItem>
            </asp:DropDownList>
           <asp:ImageButton ID="Imagebutton3" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Atualizar" /> Atualizar
           <asp:LinkButton ID="lkbImprimir" runat="server" Text="Imprimir todas" /></p>
        <p><asp:Label ID="lblMsg" runat="server" ForeColor="Red" /></p>
        <%-- On Mono, the FindControl calls of the grid's ItemCreated leave controls without an ID unreachable by their
             postback (ButtonColumn links, pager links): the commands are LinkButtons with IDs, and the day is one page. --%>
        <asp:DataGrid ID="GridPublicacao" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:BoundColumn DataField="IDDetalhe" HeaderText="Código" />
                <asp:BoundColumn DataField="DataPublicacao" HeaderText="Data" DataFormatString="{0:dd/MM/yyyy}" />
                <asp:BoundColumn DataField="NumeroProcesso" HeaderText="Processo" />
                <asp:BoundColumn DataField="Vara" HeaderText="Vara" />
                <asp:BoundColumn DataField="Observacao" HeaderText="Observação" />
                <asp:BoundColumn DataField="Lida" HeaderText="Lida" />
                <asp:TemplateColumn>
                    <HeaderTemplate><asp:CheckBox ID="ckHeader" runat="server" /></HeaderTemplate>
                    <ItemTemplate><asp:CheckBox ID="ckItem" runat="server" /></ItemTemplate>
                </asp:TemplateColumn>
                <asp:TemplateColumn><ItemTemplate><asp:LinkButton ID="lkbLer" runat="server" CommandName="Edit" Text="Ler" /></ItemTemplate></asp:TemplateColumn>
                <asp:TemplateColumn><ItemTemplate><asp:LinkButton ID="lkbObservacao" runat="server" CommandName="Update" Text="Observação" /></ItemTemplate></asp:TemplateColumn>
                <asp:TemplateColumn><ItemTemplate><asp:LinkButton ID="lkbProcesso" runat="server" CommandName="Cancel" Text="Processo" /></ItemTemplate></asp:TemplateColumn>
            </Columns>
        </asp:DataGrid>
        <table>
            <tr><td>Observação para as publicações marcadas:</td>
                <td><asp:TextBox ID="txtObservacoesLote" runat="server" TextMode="MultiLine" Rows="3" Columns="50" />
                    <asp:ImageButton ID="Imagebutton1" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Incluir observação" /> Incluir observação</td></tr>
            <tr><td>Enviar as publicações do dia para o e-mail:</td>
                <td><asp:TextBox ID="txtEmail" runat="server" MaxLength="100" /> <asp:LinkButton ID="Linkbutton1" runat="server" Text="Enviar" /></td></tr>
        </table>
        <p><asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" /> Voltar</p>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
    </form>
</body>
</html>
