<%@ Page Language="vb" AutoEventWireup="false" CodeBehind="../LerPublicacaoImportada.aspx.vb" Inherits="TELBEVIA.LerPublicacaoImportada" %>
<!DOCTYPE html>
<html>
<head runat="server">
    <title>Controle de Processos - Publicação importada</title>
</head>
<body>
    <form id="form1" runat="server">
        <asp:Image ID="imgPrefeitura" runat="server" AlternateText="Prefeitura" />
        <h3><asp:Label ID="Label1" runat="server" Text="Publicação" /></h3>
        <p><asp:Label ID="Label2" runat="server" Text="Processo Judicial:" /> <asp:Label ID="lblProcJudicial" runat="server" />
           <asp:LinkButton ID="lkbAlterar" runat="server" Text="Alterar Número" /></p>
        <p><asp:Label ID="Label4" runat="server" Text="Novo número:" Visible="False" /> <asp:TextBox ID="txtNovoNumero" runat="server" MaxLength="50" Visible="False" /></p>
        <p><asp:Label ID="lblDataPublicacao" runat="server" /></p>
        <p><asp:Label ID="Label3" runat="server" Text="Teor da publicação:" /></p>
        <asp:DataGrid ID="DataGrid1" runat="server" AutoGenerateColumns="False">
            <Columns>
                <asp:BoundColumn DataField="NumeroProcesso" HeaderText="Processo" />
                <asp:BoundColumn DataField="DataPublicacao" HeaderText="Data" DataFormatString="{0:dd/MM/yyyy}" />
                <asp:BoundColumn DataField="Diario" HeaderText="Diário" />
                <asp:BoundColumn DataField="Orgao" HeaderText="Órgão" />
                <asp:BoundColumn DataField="Vara" HeaderText="Vara" />
                <asp:BoundColumn DataField="Teor" HeaderText="Teor" />
            </Columns>
        </asp:DataGrid>
        <p><asp:ImageButton ID="btnImprimir" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Imprimir" /> Imprimir
           <asp:ImageButton ID="btnXLS" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Exportar para XLS" /> XLS
           <asp:ImageButton ID="btnDOC" runat="server" ImageUrl="~/Imagens/imagem.png" AlternateText="Exportar para DOC" /> DOC
           <a href="javascript:window.close()">Fechar</a></p>
        <asp:Label ID="lblIDArquivo" runat="server" Visible="False" />
        <asp:Label ID="lblIDUsuario" runat="server" Visible="False" />
        <asp:Label ID="lblIDPrefeitura" runat="server" Visible="False" />
    </form>
</body>
</html>
