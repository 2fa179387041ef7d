<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../NovRelat1.aspx.vb" Inherits="TELBEVIA.NovRelat1" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Relatório de Processos Administrativos</title>
    <script src="../formatar.js"></script>
</head>
<body>
    <form id="form1" runat="server">
        <asp:Image ID="imgPrefeitura" runat="server" AlternateText="Prefeitura" />
        <asp:Image ID="Image1" runat="server" Visible="False" />
        <h3>Relatório de Processos Administrativos</h3>
        <p>Usuário: <asp:Label ID="lblLogin" runat="server" /> <asp:Label ID="lblPrefeitura" runat="server" /></p>
        <table>
            <tr><td>Autuados de:</td><td><asp:TextBox ID="txtDtInicio" runat="server" MaxLength="10" Width="90px" /> até <asp:TextBox ID="txtDtFim" runat="server" MaxLength="10" Width="90px" /></td></tr>
            <tr><td>Prazo de:</td><td><asp:TextBox ID="txtPrazo1" runat="server" MaxLength="10" Width="90px" /> até <asp:TextBox ID="txtPrazo2" runat="server" MaxLength="10" Width="90px" /></td></tr>
            <tr><td>Cadastrados no dia / mês / ano:</td><td><asp:TextBox ID="txtDia" runat="server" MaxLength="2" Width="30px" /> /
                <asp:TextBox ID="txtMes" runat="server" MaxLength="2" Width="30px" /> /
                <asp:TextBox ID="txtAno" runat="server" MaxLength="4" Width="50px" /></td></tr>
            <tr><td>Com o usuário:</td><td><asp:DropDownList ID="ddlUsuario" runat="server" /></td></tr>
            <tr><td>Secretaria:</td><td><asp:DropDownList ID="ddlSecretaria" runat="server" /></td></tr>
            <tr><td>Assunto:</td><td><asp:TextBox ID="txtAssunto" runat="server" MaxLength="200" /></td></tr>
            <tr><td>Interessado:</td><td><asp:TextBox ID="txtInteressado" runat="server" MaxLength="150" /></td></tr>
            <tr><td>Classificação:</td>
                <td><asp:DropDownList ID="ddlClassific" runat="server"><asp:ListItem>TODOS</asp:ListItem><asp:ListItem>ADMINISTRATIVO</asp:ListItem><asp:ListItem>CÍVEL</asp:ListItem><asp:ListItem>TRABALHISTA</asp:ListItem><asp:ListItem>TRIBUTÁRIO</asp:ListItem><asp:ListItem>PREVIDENCIÁRIO</asp:ListItem><asp:ListItem>AMBIENTAL</asp:ListItem></asp:DropDownList></td></tr>
            <tr><td>Local:</td>
                <td><asp:DropDownList ID="ddlLocal" runat="server"><asp:ListItem>TODOS</asp:ListItem><asp:ListItem Value="SIM">No cartório</asp:ListItem><asp:ListItem Value="NÃO">Fora do cartório</asp:ListItem></asp:DropDownList></td></tr>
            <tr><td>Assessor responsável:</td><td><asp:DropDownList ID="ddlResponsavel" runat="server" /></td></tr>
            <tr><td>Enviado para (não recebido):</td><td><asp:DropDownList ID="ddlDestinatario" runat="server" /></td></tr>
            <tr><td>Ordenar por:</td>
                <td><asp:DropDownList ID="ddlOrdenar" runat="server" AutoPostBack="True"><asp:ListItem Value="1">Ano e número</asp:ListItem><asp:ListItem Value="2">Data</asp:ListItem><asp:ListItem Value="3">Interessado</asp:ListItem><asp:ListItem Value="4">Assunto</asp:ListItem><asp:ListItem Value="5">Prazo</asp:ListItem><asp:ListItem Value="6">Cartório</asp:ListItem><asp:ListItem Value="7">Assessor responsável</asp:ListItem></asp:DropDownList></td></tr>
            <tr><td></td>
                <td><asp:ImageButton ID="btnPesquisar" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Pesquisar" /> Pesquisar
                    <asp:ImageButton ID="btnImprimir" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Imprimir" /> Imprimir
                    <asp:ImageButton ID="btnFechar" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Fechar" /> Fechar</td></tr>
        </table>
        <p><asp:Label ID="lblMsg" runat="server" ForeColor="Red" /></p>
        <div id="Resumo" runat="server"><asp:Label ID="lblTotal" runat="server" /> - Gerado em <asp:Label ID="lblDataHora" runat="server" /></div>
        <asp:DataGrid ID="DataGrid1" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:BoundColumn DataField="IDProcessoA" HeaderText="Código" />
                <asp:BoundColumn DataField="Numero" HeaderText="Número" />
                <asp:BoundColumn DataField="Data" HeaderText="Data" />
                <asp:BoundColumn DataField="Interessado" HeaderText="Interessado" />
                <asp:BoundColumn DataField="Assunto" HeaderText="Assunto" />
                <asp:BoundColumn DataField="UsuarioAtual" HeaderText="Com o usuário" />
                <asp:BoundColumn DataField="Prazo" HeaderText="Prazo" />
                <asp:BoundColumn DataField="Cartorio" HeaderText="No cartório" />
                <asp:BoundColumn DataField="AssessorResp" HeaderText="Assessor responsável" />
                <asp:ButtonColumn CommandName="Edit" Text="Andamento" />
            </Columns>
        </asp:DataGrid>
        <asp:Label ID="lblIDUser" runat="server" Visible="False" />
        <asp:Label ID="lblIDPrefeitura" runat="server" Visible="False" />
    </form>
</body>
</html>
