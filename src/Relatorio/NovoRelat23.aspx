<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../NovoRelat23.aspx.vb" Inherits="TELBEVIA.NovoRelat23" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Processos Judiciais sem Advogado da Prefeitura</title>
    <script src="../formatar.js"></script>
</head>
<body>
    <form id="Form1" runat="server">
        <asp:Image ID="imgPrefeitura" runat="server" AlternateText="Prefeitura" />
        <h3>Processos Judiciais sem Advogado da Prefeitura</h3>
        <p>Usuário: <asp:Label ID="lblLogin" runat="server" /> <asp:Label ID="lblPrefeitura" runat="server" /></p>
        <table>
            <tr><td>Ordenar por:</td>
                <td><asp:DropDownList ID="ddlOrdenar" runat="server" AutoPostBack="True"><asp:ListItem Value="1">Número</asp:ListItem><asp:ListItem Value="2">Data de distribuição</asp:ListItem><asp:ListItem Value="3">Requerente</asp:ListItem><asp:ListItem Value="4">Ação</asp:ListItem></asp:DropDownList></td></tr>
            <tr><td></td>
                <td><asp:ImageButton ID="btnImprimir" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Imprimir" /> Imprimir
                    <asp:ImageButton ID="btnFechar" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Fechar" /> Fechar</td></tr>
        </table>
        <p><asp:Label ID="lblMsg" runat="server" ForeColor="Red" /></p>
        <div id="Resumo" runat="server"><asp:Label ID="lblTotal" runat="server" /> - Gerado em <asp:Label ID="lblDataHora" runat="server" /></div>
        <asp:DataGrid ID="DataGrid1" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:BoundColumn DataField="IDProcessoJ" HeaderText="Código" />
                <asp:BoundColumn DataField="Numero" HeaderText="Número" />
                <asp:BoundColumn DataField="DataDistribuicao" HeaderText="Distribuição" DataFormatString="{0:dd/MM/yyyy}" />
                <asp:BoundColumn DataField="Requerente" HeaderText="Requerente" />
                <asp:BoundColumn DataField="Requerido" HeaderText="Requerido" />
                <asp:BoundColumn DataField="Assunto" HeaderText="Ação" />
                <asp:BoundColumn DataField="NomeForum" HeaderText="Fórum" />
                <asp:BoundColumn DataField="CartorioVara" HeaderText="Vara" />
                <asp:ButtonColumn CommandName="Edit" Text="Andamento" />
            </Columns>
        </asp:DataGrid>
        <asp:Label ID="lblIDUser" runat="server" Visible="False" />
        <asp:Label ID="lblIDPrefeitura" runat="server" Visible="False" />
    </form>
</body>
</html>
