<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../ImprimirPublicacaoImportada.aspx.vb" Inherits="TELBEVIA.ImprimirPublicacaoImportada" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Publicações do período</title>
    <script src="../formatar.js"></script>
</head>
<body>
    <form id="form1" runat="server">
        <asp:Image ID="imgPrefeitura" runat="server" AlternateText="Prefeitura" />
        <h3><asp:Label ID="Label1" runat="server" Text="Publicações" /></h3>
        <p><asp:Label ID="Label3" runat="server" Text="De:" /> <asp:TextBox ID="txtDataInicio" runat="server" MaxLength="10" Columns="10" />
           <asp:Label ID="Label4" runat="server" Text="até:" /> <asp:TextBox ID="txtDataFinal" runat="server" MaxLength="10" Columns="10" />
           <asp:ImageButton ID="btnPesquisar" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Pesquisar" /> Pesquisar</p>
        <p><asp:Label ID="lblMensagem" runat="server" ForeColor="Red" /></p>
        <asp:DataGrid ID="DataGrid1" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:BoundColumn DataField="DataPublicacao" HeaderText="Data" DataFormatString="{0:dd/MM/yyyy}" />
                <asp:BoundColumn DataField="NumeroProcesso" HeaderText="Processo" />
                <asp:BoundColumn DataField="Orgao" HeaderText="Órgão" />
                <asp:BoundColumn DataField="Vara" HeaderText="Vara" />
                <asp:BoundColumn DataField="Teor" HeaderText="Teor" />
                <asp:BoundColumn DataField="Observacao" HeaderText="Observação" />
            </Columns>
        </asp:DataGrid>
        <p><asp:Label ID="Label2" runat="server" Text="Resumo:" /></p>
        <asp:DataGrid ID="DataGrid2" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:BoundColumn DataField="DataPublicacao" HeaderText="Data" DataFormatString="{0:dd/MM/yyyy}" />
                <asp:BoundColumn DataField="NumeroProcesso" HeaderText="Processo" />
                <asp:BoundColumn DataField="Lida" HeaderText="Lida" />
            </Columns>
        </asp:DataGrid>
        <p><asp:ImageButton ID="btnImprimir" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Imprimir" /> Imprimir
           <asp:ImageButton ID="btnXLS" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Exportar para XLS" /> XLS
           <asp:ImageButton ID="btnDOC" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Exportar para DOC" /> DOC
           <a href="javascript:window.close()">Fechar</a></p>
        <asp:Label ID="lblData" runat="server" Visible="False" />
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
    </form>
</body>
</html>
