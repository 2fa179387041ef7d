<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../AuditoriaProcAdmin.aspx.vb" Inherits="TELBEVIA.AuditoriaProcAdmin" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Auditoria do Processo Administrativo</title>
</head>
<body>
    <form id="form1" runat="server">
        <h2>Auditoria do Processo Administrativo Nº <asp:Label ID="lblProcessoNumero" runat="server" /></h2>
        <asp:DataGrid ID="GridAuditoria" runat="server" AutoGenerateColumns="False" AllowPaging="True" PageSize="20" OnPageIndexChanged="AlteraPagina">
            <PagerStyle Mode="NumericPages" />
            <Columns>
                <asp:BoundColumn DataField="IDAuditoria" HeaderText="Código" />
                <asp:BoundColumn DataField="DataHora" HeaderText="Data/hora" DataFormatString="{0:dd/MM/yyyy HH:mm:ss}" />
                <asp:BoundColumn DataField="Login" HeaderText="Usuário" />
                <asp:BoundColumn DataField="Acao" HeaderText="Ação" />
                <asp:ButtonColumn CommandName="DETALHE" Text="Detalhes" />
            </Columns>
        </asp:DataGrid>
        <p><asp:ImageButton ID="ImageButton2" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Voltar" /> Voltar</p>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lblIDProc" runat="server" Visible="False" />
    </form>
</body>
</html>
