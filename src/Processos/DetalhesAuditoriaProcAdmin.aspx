<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../DetalhesAuditoriaProcAdmin.aspx.vb" Inherits="TELBEVIA.DetalhesAuditoriaProcAdmin" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Detalhe da Auditoria</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Detalhe da Auditoria - Processo Administrativo nº <asp:Label ID="lblProcessoNumero" runat="server" /></h2>
        <p>Data: <asp:Label ID="lblData" runat="server" /></p>
        <h3>Ação</h3>
        <asp:DataGrid ID="GridAuditoria" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:BoundColumn DataField="DataHora" HeaderText="Data / hora" />
                <asp:BoundColumn DataField="Login" HeaderText="Login" />
                <asp:BoundColumn DataField="Nome" HeaderText="Usuário" />
                <asp:BoundColumn DataField="Acao" HeaderText="Ação" />
            </Columns>
        </asp:DataGrid>
        <h3>Interessados</h3>
        <asp:DataGrid ID="GridAuditoria1" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:BoundColumn DataField="Nome" HeaderText="Nome" />
                <asp:BoundColumn DataField="TipoPessoa" HeaderText="Pessoa" />
                <asp:BoundColumn DataField="CPF" HeaderText="CPF / CNPJ" />
            </Columns>
        </asp:DataGrid>
        <p><asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" /> Voltar</p>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lblIDAcao" runat="server" Visible="False" />
        <asp:Label ID="lblIDProc" runat="server" Visible="False" />
    </form>
</body>
</html>
