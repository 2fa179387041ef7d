<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../NovoRelat12.aspx.vb" Inherits="TELBEVIA.NovoRelat12" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Ações Efetuadas pelo Usuário</title>
    <script src="../formatar.js"></script>
</head>
<body>
    <form id="form1" runat="server">
        <asp:Image ID="imgPrefeitura" runat="server" AlternateText="Prefeitura" />
        <asp:Image ID="Image1" runat="server" Visible="False" />
        <h3>Ações Efetuadas pelo Usuário</h3>
        <p>Usuário: <asp:Label ID="lblLogin" runat="server" /> <asp:Label ID="lblPrefeitura" runat="server" /></p>
        <p>Ações de <asp:Label ID="lblLoginPesq" runat="server" /> de <asp:Label ID="lblDtInicio" runat="server" /> até <asp:Label ID="lblDtFim" runat="server" /></p>
        <p><asp:ImageButton ID="btnImprimir" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Imprimir" /> Imprimir
            <asp:ImageButton ID="btnFechar" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Fechar" /> Fechar</p>
        <p><asp:Label ID="lblMsg" runat="server" ForeColor="Red" /></p>
        <div id="Resumo" runat="server"><asp:Label ID="lblTotal" runat="server" /> - Gerado em <asp:Label ID="lblDataHora" runat="server" /></div>
        <asp:DataGrid ID="DataGrid1" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:BoundColumn DataField="DataHora" HeaderText="Data/Hora" DataFormatString="{0:dd/MM/yyyy HH:mm:ss}" />
                <asp:BoundColumn DataField="Acao" HeaderText="Ação" />
            </Columns>
        </asp:DataGrid>
        <asp:Label ID="lblIDUser" runat="server" Visible="False" />
        <asp:Label ID="lblIDPrefeitura" runat="server" Visible="False" />
    </form>
</body>
</html>
