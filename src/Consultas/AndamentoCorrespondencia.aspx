<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../AndamentoCorrespondencia.aspx.vb" Inherits="TELBEVIA.AndamentoCorrespondencia" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Andamento da Correspondência</title>
</head>
<body>
    <form id="form1" runat="server">
        <asp:Image ID="imgPrefeitura" runat="server" AlternateText="Prefeitura" />
        <h2>Andamento da Correspondência</h2>
        <p><asp:LinkButton ID="lkbImprimir" runat="server" Text="Imprimir" /></p>
        <asp:Panel ID="Panel1" runat="server">
            <table>
                <tr><td>Remetente:</td><td><asp:Label ID="lblRemetente" runat="server" /></td></tr>
                <tr><td>Espécie:</td><td><asp:Label ID="lblEspecie" runat="server" /></td></tr>
                <tr><td>Número:</td><td><asp:Label ID="lblNumero" runat="server" /></td></tr>
                <tr><td>Data do documento:</td><td><asp:Label ID="lblData" runat="server" /></td></tr>
                <tr><td>Data de recebimento:</td><td><asp:Label ID="lblDataReceb" runat="server" /></td></tr>
                <tr><td>Assunto:</td><td><asp:Label ID="lblAssunto" runat="server" /></td></tr>
                <tr><td>Tem processo administrativo:</td><td><asp:Label ID="lblTemProc" runat="server" />
                    <asp:Label ID="lblNumProc" runat="server" /> <asp:Label ID="lblAnoProc" runat="server" /></td></tr>
            </table>
            <h3>Despachos</h3>
            <asp:DataGrid ID="gridProvidencia" runat="server" AutoGenerateColumns="False">
                <Columns>
                    <asp:BoundColumn DataField="DataHoraEnvio" HeaderText="Enviado em" DataFormatString="{0:dd/MM/yyyy HH:mm}" />
                    <asp:BoundColumn DataField="Origem" HeaderText="De" />
                    <asp:BoundColumn DataField="Destino" HeaderText="Para" />
                    <asp:BoundColumn DataField="Providencia" HeaderText="Providência" />
                    <asp:BoundColumn DataField="Prazo" HeaderText="Prazo (dias)" />
                    <asp:BoundColumn DataField="PrazoData" HeaderText="Data do prazo" DataFormatString="{0:dd/MM/yyyy}" />
                    <asp:BoundColumn DataField="Recebido" HeaderText="Recebido" />
                    <asp:BoundColumn DataField="DataHoraRecebimento" HeaderText="Recebido em" DataFormatString="{0:dd/MM/yyyy HH:mm}" />
                </Columns>
            </asp:DataGrid>
            <p>Quantidade de despachos: <asp:Label ID="lblQtdade" runat="server" /></p>
            <p>Impresso em <asp:Label ID="lblDtImpressao" runat="server" /> por <asp:Label ID="lblUsuario" runat="server" /></p>
        </asp:Panel>
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lblIDCorresp" runat="server" Visible="False" />
    </form>
</body>
</html>
