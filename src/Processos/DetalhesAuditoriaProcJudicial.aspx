<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../DetalhesAuditoriaProcJudicial.aspx.vb" Inherits="TELBEVIA.DetalhesAuditoriaProcJudicial" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Detalhe da Auditoria</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Detalhe da ação no Processo Judicial Nº <asp:Label ID="lblProcessoNumero" runat="server" /></h2>
        <p>Data: <asp:Label ID="lblData" runat="server" /></p>
        <asp:DataGrid ID="GridAuditoria" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:BoundColumn DataField="DataHora" HeaderText="Data/hora" DataFormatString="{0:dd/MM/yyyy HH:mm:ss}" />
                <asp:BoundColumn DataField="Login" HeaderText="Login" />
                <asp:BoundColumn DataField="Nome" HeaderText="Usuário" />
                <asp:BoundColumn DataField="Acao" HeaderText="Ação" />
            </Columns>
        </asp:DataGrid>
        <asp:DataGrid ID="GridAuditoria1" runat="server" />
        <p><asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" /> Voltar</p>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lblIDAcao" runat="server" Visible="False" />
        <asp:Label ID="lblIDProc" runat="server" Visible="False" />
    </form>
</body>
</html>
