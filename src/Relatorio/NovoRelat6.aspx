<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../NovoRelat6.aspx.vb" Inherits="TELBEVIA.NovoRelat6" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Relatório de Produtividade</title>
    <script src="../formatar.js"></script>
</head>
<body>
    <form id="form1" runat="server">
        <asp:Image ID="imgPrefeitura" runat="server" AlternateText="Prefeitura" />
        <asp:Image ID="Image1" runat="server" Visible="False" />
        <h3><asp:Label ID="Label1" runat="server" Text="RELATÓRIO DE PRODUTIVIDADE" /></h3>
        <p>Usuário: <asp:Label ID="lblLogin" runat="server" /> <asp:Label ID="lblPrefeitura" runat="server" /></p>
        <table>
            <tr><td>Cadastrados de:</td><td><asp:TextBox ID="txtDtInicio" runat="server" MaxLength="10" Width="90px" /> até <asp:TextBox ID="txtDtFim" runat="server" MaxLength="10" Width="90px" /></td></tr>
            <tr><td>Usuário:</td><td><asp:DropDownList ID="ddlUsuario" runat="server" /></td></tr>
            <tr><td>Ordenar por:</td>
                <td><asp:DropDownList ID="ddlOrdenar" runat="server" AutoPostBack="True"><asp:ListItem Value="1">Nome</asp:ListItem><asp:ListItem Value="2">Processos administrativos</asp:ListItem><asp:ListItem Value="3">Processos judiciais</asp:ListItem><asp:ListItem Value="4">Precatórios</asp:ListItem></asp:DropDownList></td></tr>
            <tr><td></td>
                <td><asp:ImageButton ID="btnPesquisar" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Pesquisar" /> Pesquisar
                    <asp:ImageButton ID="btnImprimir" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Imprimir" /> Imprimir
                    <asp:ImageButton ID="btnFechar" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Fechar" /> Fechar</td></tr>
        </table>
        <p><asp:Label ID="lblMsg" runat="server" ForeColor="Red" /></p>
        <div id="Resumo" runat="server">
            <asp:Label ID="lblTotal" runat="server" /><br />
            <asp:Label ID="lblTotal1" runat="server" /><br />
            <asp:Label ID="lblTotal3" runat="server" /><br />
            <asp:Label ID="lblTotal2" runat="server" /><br />
            Gerado em <asp:Label ID="lblDataHora" runat="server" /></div>
        <asp:DataGrid ID="DataGrid1" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:BoundColumn DataField="Login" HeaderText="Login" />
                <asp:BoundColumn DataField="Nome" HeaderText="Nome" />
                <asp:BoundColumn DataField="Secretaria" HeaderText="Secretaria" />
                <asp:BoundColumn DataField="ProcessosAdmin" HeaderText="Processos administrativos" />
                <asp:BoundColumn DataField="ProcessosJudiciais" HeaderText="Processos judiciais" />
                <asp:BoundColumn DataField="Precatorios" HeaderText="Precatórios" />
            </Columns>
        </asp:DataGrid>
        <asp:Label ID="lblIDUser" runat="server" Visible="False" />
        <asp:Label ID="lblIDPrefeitura" runat="server" Visible="False" />
    </form>
</body>
</html>
