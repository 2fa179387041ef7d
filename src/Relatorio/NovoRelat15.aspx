<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../RelatPrazosJudicial.aspx.vb" Inherits="TELBEVIA.NovoRelat15" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Relatório de Prazos dos Processos Judiciais</title>
    <script src="../formatar.js"></script>
</head>
<body>
    <form id="form1" runat="server">
        <asp:Image ID="imgPrefeitura" runat="server" AlternateText="Prefeitura" />
        <asp:Image ID="Image1" runat="server" Visible="False" />
        <h3>Relatório de Prazos dos Processos Judiciais</h3>
        <p>Usuário: <asp:Label ID="lblLogin" runat="server" /> <asp:Label ID="lblPrefeitura" runat="server" /></p>
        <table>
            <tr><td>Prazos de:</td><td><asp:TextBox ID="txtDtInicio" runat="server" MaxLength="10" Width="90px" /> até <asp:TextBox ID="txtDtFim" runat="server" MaxLength="10" Width="90px" /></td></tr>
            <tr><td>Ordenar por:</td>
                <td><asp:DropDownList ID="ddlOrdem" runat="server" AutoPostBack="True"><asp:ListItem Value="1">Prazo</asp:ListItem><asp:ListItem Value="2">Número</asp:ListItem><asp:ListItem Value="3">Assunto</asp:ListItem></asp:DropDownList></td></tr>
            <tr><td></td>
                <td><asp:ImageButton ID="btnPesquisar" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Pesquisar" /> Pesquisar
                    <asp:ImageButton ID="btnImprimir" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Imprimir" /> Imprimir
                    <asp:ImageButton ID="btnFechar" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Fechar" /> Fechar</td></tr>
        </table>
        <p><asp:Label ID="lblMsg" runat="server" ForeColor="Red" /></p>
        <div id="Resumo" runat="server">Gerado em <asp:Label ID="lblDataHora" runat="server" /></div>
        <asp:DataGrid ID="DataGrid1" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:BoundColumn DataField="IDProcessoJ" HeaderText="Código" />
                <asp:BoundColumn DataField="Numero" HeaderText="Número" />
                <asp:BoundColumn DataField="PrazoData" HeaderText="Prazo" DataFormatString="{0:dd/MM/yyyy}" />
                <asp:BoundColumn DataField="PrazoDias" HeaderText="Dias" />
                <asp:BoundColumn DataField="Providencia" HeaderText="Andamento" />
                <asp:BoundColumn DataField="Login" HeaderText="Usuário" />
                <asp:BoundColumn DataField="Assunto" HeaderText="Assunto" />
                <asp:BoundColumn DataField="Classificacao" HeaderText="Classificação" />
                <asp:ButtonColumn CommandName="Edit" Text="Andamento" />
            </Columns>
        </asp:DataGrid>
        <asp:Label ID="lblIDUser" runat="server" Visible="False" />
        <asp:Label ID="lblIDPrefeitura" runat="server" Visible="False" />
    </form>
</body>
</html>
