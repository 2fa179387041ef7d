<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../NovoRelat13.aspx.vb" Inherits="TELBEVIA.NovoRelat13" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Relatório de Precatórios</title>
    <script src="../formatar.js"></script>
</head>
<body>
    <form id="form1" runat="server">
        <asp:Image ID="imgPrefeitura" runat="server" AlternateText="Prefeitura" />
        <asp:Image ID="Image1" runat="server" Visible="False" />
        <h3>Relatório de Precatórios</h3>
        <p>Usuário: <asp:Label ID="lblLogin" runat="server" /> <asp:Label ID="lblPrefeitura" runat="server" /></p>
        <p>Preencha os filtros desejados (ou nenhum, para todos os precatórios) e clique em Pesquisar.</p>
        <table>
            <tr><td>Nº de ordem:</td><td><asp:TextBox ID="txtNumOrdem" runat="server" MaxLength="20" /></td></tr>
            <tr><td>Nº de ordem no tribunal:</td><td><asp:TextBox ID="txtNumOrdemTrib" runat="server" MaxLength="20" /></td></tr>
            <tr><td>Nº do processo judicial:</td><td><asp:TextBox ID="txtNumProcJudic" runat="server" MaxLength="30" /></td></tr>
            <tr><td>Credor:</td><td><asp:TextBox ID="txtNomeCredor" runat="server" MaxLength="150" /></td></tr>
            <tr><td>Natureza:</td><td><asp:DropDownList ID="ddlNatureza" runat="server"><asp:ListItem Value="" Text="TODAS" /><asp:ListItem>ALIMENTAR</asp:ListItem><asp:ListItem>COMUM</asp:ListItem></asp:DropDownList></td></tr>
            <tr><td>Quitado:</td><td><asp:DropDownList ID="ddlQuitado" runat="server"><asp:ListItem Value="" Text="TODOS" /><asp:ListItem>NÃO</asp:ListItem><asp:ListItem>SIM</asp:ListItem></asp:DropDownList></td></tr>
            <tr><td>Assunto:</td><td><asp:TextBox ID="txtAssunto" runat="server" MaxLength="200" /></td></tr>
            <tr><td></td>
                <td><asp:ImageButton ID="btnPesquisar" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Pesquisar" /> Pesquisar
                    <asp:ImageButton ID="btnImprimir" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Imprimir" /> Imprimir
                    <asp:ImageButton ID="btnFechar" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Fechar" /> Fechar</td></tr>
        </table>
        <p><asp:Label ID="lblMsg" runat="server" ForeColor="Red" /></p>
        <div id="Resumo" runat="server"><asp:Label ID="lblTotal" runat="server" /> - Gerado em <asp:Label ID="lblDataHora" runat="server" /></div>
        <asp:DataGrid ID="DataGrid1" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:BoundColumn DataField="IDPrecatorio" HeaderText="Código" />
                <asp:BoundColumn DataField="NumOrdem" HeaderText="Nº de ordem" />
                <asp:BoundColumn DataField="NumOrdemTribunal" HeaderText="Ordem no tribunal" />
                <asp:BoundColumn DataField="AnoOrdemTribunal" HeaderText="Ano" />
                <asp:BoundColumn DataField="NumProcJudicial" HeaderText="Processo judicial" />
                <asp:BoundColumn DataField="AnoProcJudicial" HeaderText="Ano" />
                <asp:BoundColumn DataField="Credor" HeaderText="Credor" />
                <asp:BoundColumn DataField="Natureza" HeaderText="Natureza" />
                <asp:BoundColumn DataField="Assunto" HeaderText="Assunto" />
                <asp:BoundColumn DataField="ValorDevidoAtualizado" HeaderText="Valor devido atualizado" DataFormatString="{0:N2}" />
                <asp:BoundColumn DataField="Quitado" HeaderText="Quitado" />
                <asp:ButtonColumn CommandName="Edit" Text="Extrato" />
            </Columns>
        </asp:DataGrid>
        <asp:Label ID="lblIDUser" runat="server" Visible="False" />
        <asp:Label ID="lblIDPrefeitura" runat="server" Visible="False" />
    </form>
</body>
</html>
